/*
 * Gives each field kind a fixed integer code from 1 through 22 with no gaps, so kinds can pass as
 * plain integers.
 */
namespace CRAXDRT
{
    /// <summary>
    /// No member has code 0, so a default or uninitialized value of this enum names no field kind.
    /// </summary>
    public enum CRFieldValueType
    {
        crInt8sField = 1,
        crInt8uField = 2,
        crInt16sField = 3,
        crInt16uField = 4,
        crInt32sField = 5,
        crInt32uField = 6,
        crNumberField = 7,
        crCurrencyField = 8,
        crBooleanField = 9,
        crDateField = 10,
        crTimeField = 11,
        crStringField = 12,
        crTransientMemoField = 13,
        crPersistentMemoField = 14,
        crBlobField = 15,
        crDateTimeField = 16,
        crBitmapField = 17,
        crIconField = 18,
        crPictureField = 19,
        crOleField = 20,
        crChartField = 21,
        crUnknownField = 22,
    }
}
