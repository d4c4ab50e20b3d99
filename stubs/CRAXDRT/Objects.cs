// Stands in for the report engine's (CRAXDRT) collections and objects that a report holds:
// tables and their connection properties, parameter and formula fields, sections and their
// report objects (subreports), and the engine's enums the program uses. Collections count from 1.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;

namespace CRAXDRT
{
    /// <summary>
    /// Gives the report's collections a 1-based index: a number is taken, or a name where a
    /// subclass overrides ByName, and anything else raises IndexOutOfRangeException with the
    /// message "Subscript out of range."
    /// </summary>
    public class ItemCollection<T> : IEnumerable<T>
    {
        internal readonly List<T> items = new List<T>();
        internal void Add(T item) { items.Add(item); }
        public int Count { get { return items.Count; } }

        public T this[object index]
        {
            get
            {
                if (index is string) return ByName((string)index);
                int i = Convert.ToInt32(index);
                if (i < 1 || i > items.Count) throw new IndexOutOfRangeException("Subscript out of range.");
                return items[i - 1];
            }
        }

        internal virtual T ByName(string name) { throw new IndexOutOfRangeException("Subscript out of range."); }
        public IEnumerator<T> GetEnumerator() { return items.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return items.GetEnumerator(); }
    }

    public class Database
    {
        public DatabaseTables Tables { get; } = new DatabaseTables();
    }

    public class DatabaseTables : ItemCollection<DatabaseTable> { }

    public class DatabaseTable
    {
        internal DatabaseTable(string name, string location, IEnumerable<string> fields)
        {
            Name = name;
            Location = location;
            foreach (var f in fields) Fields.Add(new DatabaseFieldDefinition(f));
            ConnectionProperties.Add("Data Source", location);
        }

        public string Name { get; set; }
        public string Location { get; set; }
        public DatabaseFieldDefinitions Fields { get; } = new DatabaseFieldDefinitions();
        public ConnectionProperties ConnectionProperties { get; } = new ConnectionProperties();
    }

    public class DatabaseFieldDefinitions : ItemCollection<DatabaseFieldDefinition> { }

    public class DatabaseFieldDefinition
    {
        internal DatabaseFieldDefinition(string name) { DatabaseFieldName = name; }
        public string DatabaseFieldName { get; }
    }

    // Properties are found by name in any case; a name not there is error 9 (subscript out of range).
    public class ConnectionProperties : ItemCollection<ConnectionProperty>
    {
        internal override ConnectionProperty ByName(string name)
        {
            var p = items.FirstOrDefault(i => string.Equals(i.Name, name, StringComparison.OrdinalIgnoreCase));
            if (p == null) throw new IndexOutOfRangeException("Subscript out of range.");
            return p;
        }

        public void Add(string Name, object Value) { Add(new ConnectionProperty { Name = Name, Value = Value }); }
    }

    public class ConnectionProperty
    {
        public string Name { get; internal set; }
        public object Value { get; set; }
    }

    public class FormulaFieldDefinitions : ItemCollection<FormulaFieldDefinition> { }

    public class FormulaFieldDefinition
    {
        internal FormulaFieldDefinition(string name, string text) { FormulaFieldName = name; Text = text; }
        public string FormulaFieldName { get; }
        public string Text { get; set; }
    }

    public class ParameterFieldDefinitions : ItemCollection<ParameterFieldDefinition> { }

    public class ParameterFieldDefinition
    {
        readonly string kind;
        readonly List<object> defaults;
        readonly List<object> values = new List<object>();
        readonly List<Tuple<object, object, CRRangeInfo>> ranges = new List<Tuple<object, object, CRRangeInfo>>();

        internal ParameterFieldDefinition(string name, string kind, bool range, bool multiple, IEnumerable<string> defaultValues)
        {
            ParameterFieldName = name;
            this.kind = kind;
            switch (kind.ToLowerInvariant())
            {
                case "number": ValueType = CRFieldValueType.crNumberField; break;
                case "currency": ValueType = CRFieldValueType.crCurrencyField; break;
                case "boolean": ValueType = CRFieldValueType.crBooleanField; break;
                case "date": ValueType = CRFieldValueType.crDateField; break;
                case "time": ValueType = CRFieldValueType.crTimeField; break;
                case "datetime": ValueType = CRFieldValueType.crDateTimeField; break;
                default: ValueType = CRFieldValueType.crStringField; break;
            }
            DiscreteOrRangeKind = range ? CRDiscreteOrRangeKind.crRangeValue : CRDiscreteOrRangeKind.crDiscreteValue;
            EnableMultipleValues = multiple;
            defaults = defaultValues.Cast<object>().ToList();
        }

        public string ParameterFieldName { get; }
        public CRFieldValueType ValueType { get; }
        public CRDiscreteOrRangeKind DiscreteOrRangeKind { get; set; }
        public bool EnableMultipleValues { get; set; }
        public int NumberOfDefaultValues { get { return defaults.Count; } }

        public object GetNthDefaultValue(int index)
        {
            if (index < 1 || index > defaults.Count) throw new IndexOutOfRangeException("Subscript out of range.");
            return defaults[index - 1];
        }

        public object Value { get { return values.FirstOrDefault(); } }
        public object MinimumValue { get { return ranges.Select(r => r.Item1).FirstOrDefault(); } }
        public object MaximumValue { get { return ranges.Select(r => r.Item2).FirstOrDefault(); } }

        public void AddCurrentValue(object CurrentValue)
        {
            if (!EnableMultipleValues) values.Clear();
            values.Add(CurrentValue);
        }

        public void AddCurrentRange(object start, object end, CRRangeInfo rangeInfo)
        {
            if (!EnableMultipleValues) ranges.Clear();
            ranges.Add(Tuple.Create(start, end, rangeInfo));
        }

        public void ClearCurrentValueAndRange()
        {
            values.Clear();
            ranges.Clear();
        }

        // The parameter's line in the report file, then a line for each current value and range.
        internal IEnumerable<string> Save()
        {
            yield return "parameter: " + ParameterFieldName + " | " + kind + " | " + (DiscreteOrRangeKind == CRDiscreteOrRangeKind.crDiscreteValue ? "discrete" : "range") +
                " | " + (EnableMultipleValues ? "multiple" : "single") + " | " + string.Join("; ", defaults.Select(Text.Format));
            foreach (var v in values) yield return "value: " + ParameterFieldName + " | " + Text.Format(v);
            foreach (var r in ranges) yield return "range: " + ParameterFieldName + " | " + Text.Format(r.Item1) + " | " + Text.Format(r.Item2) + " | " + (int)r.Item3;
        }

        // Values as "a; b" and ranges as "[a .. b)": a square bracket includes the bound, a round
        // one leaves it out, and a missing bound is left empty.
        internal string DescribeValues()
        {
            var parts = values.Select(Text.Format).ToList();
            foreach (var r in ranges)
            {
                var noLower = (r.Item3 & CRRangeInfo.crRangeNoLowerBound) != 0;
                var noUpper = (r.Item3 & CRRangeInfo.crRangeNoUpperBound) != 0;
                parts.Add((noLower ? "(" : (r.Item3 & CRRangeInfo.crRangeIncludeLowerBound) != 0 ? "[" + Text.Format(r.Item1) : "(" + Text.Format(r.Item1)) +
                    " .. " + (noUpper ? ")" : Text.Format(r.Item2) + ((r.Item3 & CRRangeInfo.crRangeIncludeUpperBound) != 0 ? "]" : ")")));
            }
            return string.Join("; ", parts);
        }
    }

    // Named by the report file's section names; group headers start with "GH".
    public class Sections : ItemCollection<Section>
    {
        internal override Section ByName(string name)
        {
            var s = items.FirstOrDefault(i => string.Equals(i.Name, name, StringComparison.OrdinalIgnoreCase));
            if (s == null) throw new IndexOutOfRangeException("Subscript out of range.");
            return s;
        }
    }

    // A group header's Format is raised once a group as the report is formatted, with its field
    // object holding that group's value.
    public delegate void FormatEventHandler(object pFormattingInfo);

    public class Section
    {
        internal Section(string name) { Name = name; }
        public string Name { get; }
        public bool Suppress { get; set; }
        public ReportObjects ReportObjects { get; } = new ReportObjects();
        public event FormatEventHandler Format;
        /// <summary>
        /// The event is raised with null here, where the report engine hands each handler a
        /// formatting-info object for the section being formatted.
        /// </summary>
        internal void OnFormat() { Format?.Invoke(null); }
    }

    public class ReportObjects : IEnumerable
    {
        readonly List<object> items = new List<object>();
        internal void Add(object item) { items.Add(item); }
        public int Count { get { return items.Count; } }

        public object this[object index]
        {
            get
            {
                int i = Convert.ToInt32(index);
                if (i < 1 || i > items.Count) throw new IndexOutOfRangeException("Subscript out of range.");
                return items[i - 1];
            }
        }

        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }
    }

    public class FieldObject
    {
        internal FieldObject(object value) { Field = Convert.ToString(value); Value = value; }
        internal readonly string Field;
        public CRObjectKind Kind { get { return CRObjectKind.crFieldObject; } }
        public object Value { get; internal set; }
    }

    public class SubreportObject
    {
        internal SubreportObject(string name) { SubReportName = name; }
        public CRObjectKind Kind { get { return CRObjectKind.crSubreportObject; } }
        public string SubReportName { get; }
    }

    public enum CRDiscreteOrRangeKind { crDiscreteValue = 0, crRangeValue = 1, crDiscreteAndRangeValue = 2 }

    [Flags]
    public enum CRRangeInfo
    {
        crRangeNotIncludeUpperLowerValue = 0, crRangeNotIncludeUpperLowerBound = 0, crRangeExcludeBothBounds = 0,
        crRangeExcludeLowerBound = 0, crRangeExcludeUpperBound = 0,
        crRangeIncludeUpperValue = 1, crRangeIncludeUpperBound = 1,
        crRangeIncludeLowerValue = 2, crRangeIncludeLowerBound = 2,
        crRangeNoUpperBound = 4, crRangeNoLowerBound = 8,
    }

    public enum CRExportDestinationType { crEDTNoDestination = 0, crEDTDiskFile = 1 }

    public enum CRExportFormatType
    {
        crEFTNoFormat = 0, crEFTCrystalReport = 1, crEFTDataInterchange = 2, crEFTRecordStyle = 3,
        crEFTRichText = 4, crEFTCommaSeparatedValues = 5, crEFTTabSeparatedValues = 6,
        crEFTCharSeparatedValues = 7, crEFTText = 8, crEFTTabSeparatedText = 9, crEFTPaginatedText = 10,
        crEFTLotus123WKS = 11, crEFTLotus123WK1 = 12, crEFTLotus123WK3 = 13, crEFTWordForWindows = 14,
        crEFTExcel50 = 21, crEFTExcel50Tabular = 22, crEFTODBC = 23, crEFTHTML32Standard = 24,
        crEFTExplorer32Extend = 25, crEFTNetScape20 = 26, crEFTExcel70 = 27, crEFTExcel70Tabular = 28,
        crEFTExcel80 = 29, crEFTExcel80Tabular = 30, crEFTPortableDocFormat = 31, crEFTHTML40 = 32,
        crEFTReportDefinition = 33, crEFTExactRichText = 35, crEFTExcel97 = 36, crEFTXML = 37,
        crEFTEditableRichText = 38,
    }

    public enum CRFormulaSyntax { crCrystalSyntaxFormula = 0, crBasicSyntaxFormula = 1 }

    public enum CRObjectKind
    {
        crFieldObject = 1, crTextObject = 2, crLineObject = 3, crBoxObject = 4, crSubreportObject = 5,
        crOleObject = 6, crGraphObject = 7, crCrossTabObject = 8, crBlobFieldObject = 9,
    }

    public enum CRPaperOrientation { crDefaultPaperOrientation = 0, crPortrait = 1, crLandscape = 2 }

    public enum CRPaperSize
    {
        crDefaultPaperSize = 0, crPaperLetter = 1, crPaperLetterSmall = 2, crPaperTabloid = 3,
        crPaperLedger = 4, crPaperLegal = 5, crPaperStatement = 6, crPaperExecutive = 7, crPaperA3 = 8,
        crPaperA4 = 9, crPaperA4Small = 10, crPaperA5 = 11, crPaperB4 = 12, crPaperB5 = 13,
        crPaperFolio = 14, crPaperQuarto = 15, crPaper10x14 = 16, crPaper11x17 = 17, crPaperNote = 18,
        crPaperEnvelope9 = 19, crPaperEnvelope10 = 20, crPaperEnvelope11 = 21, crPaperEnvelope12 = 22,
        crPaperEnvelope14 = 23, crPaperCsheet = 24, crPaperDsheet = 25, crPaperEsheet = 26,
        crPaperEnvelopeDL = 27, crPaperEnvelopeC5 = 28, crPaperEnvelopeC3 = 29, crPaperEnvelopeC4 = 30,
        crPaperEnvelopeC6 = 31, crPaperEnvelopeC65 = 32, crPaperEnvelopeB4 = 33, crPaperEnvelopeB5 = 34,
        crPaperEnvelopeB6 = 35, crPaperEnvelopeItaly = 36, crPaperEnvelopeMonarch = 37,
        crPaperEnvelopePersonal = 38, crPaperFanfoldUS = 39, crPaperFanfoldStdGerman = 40,
        crPaperFanfoldLegalGerman = 41, crPaperUser = 256,
    }
}
