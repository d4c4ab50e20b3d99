// Stands in for the ActiveXperts SMS control (ASMSCTRLLib.SMSC), a device. This machine has no SMS
// modem or provider line: the control's device writes each message it sends into the control's
// log file (LogFile), where it can be read back.
using System;
using System.IO;
using System.IO.Ports;

namespace ASMSCTRLLib
{
    public enum asDEVICE_SETTINGS
    {
        asDEVICE_SETTINGS_DEFAULT = 0,
        asDEVICE_SETTINGS_8n1 = 1,
        asDEVICE_SETTINGS_7e1 = 2
    }

    public class SMSC
    {
        // The control's return codes (as the program's clsSMSConstants lists them).
        private const int Success = 0, InvalidRecipient = 31, InvalidMessage = 32, MessageTooLong = 33, OpenPortFailed = 104;

        public string Device { get; set; } = "";
        public string LogFile { get; set; } = "";
        public int DeviceSpeed { get; set; }
        public asDEVICE_SETTINGS DeviceSettings { get; set; }
        public string Sender { get; set; } = "";
        public string MessageText { get; set; } = "";
        public int ProviderType { get; set; } = 1;
        public string ProviderDialString { get; set; } = "";
        public string ProviderPassword { get; set; } = "";
        public string Recipient { get; set; } = "";
        public int LastError { get; private set; }

        public void Activate(string registrationKey) { }

        /// <summary>The serial ports this machine has.</summary>
        public int GetDeviceCount() { return SerialPort.GetPortNames().Length; }

        public string GetDevice(int index) { return SerialPort.GetPortNames()[index]; }

        /// <summary>Sends MessageText to Recipient: 0 through a GSM modem, 1 through the provider dialled.</summary>
        public void SendMessage(int messageType)
        {
            if (string.IsNullOrEmpty(Recipient)) LastError = InvalidRecipient;
            else if (string.IsNullOrEmpty(MessageText)) LastError = InvalidMessage;
            else if (MessageText.Length > 160) LastError = MessageTooLong;
            else if (string.IsNullOrEmpty(LogFile)) LastError = OpenPortFailed;
            else
            {
                string via = messageType == 0 ? "GSM " + Device : "provider " + ProviderDialString + " (type " + ProviderType + ") on " + Device;
                File.AppendAllText(LogFile, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + " SMS via " + via + " from " + Sender + " to " + Recipient + ": " + MessageText + Environment.NewLine);
                LastError = Success;
            }
        }

        public string GetErrorDescription(int code)
        {
            switch (code)
            {
                case Success: return "Success";
                case InvalidRecipient: return "Invalid recipient";
                case InvalidMessage: return "Invalid message";
                case MessageTooLong: return "Message too long";
                case OpenPortFailed: return "Open port failed";
                default: return "Error " + code;
            }
        }
    }

    public class SMSCClass : SMSC { }
}
