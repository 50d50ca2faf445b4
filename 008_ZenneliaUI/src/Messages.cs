using System;
using System.Windows.Forms;
using Zennelia.UI.Dialogs;


namespace Zennelia.UI {
    public class Messages {
        /// <summary>
        /// setzt den inner-Exceptiontext und den Meldungstext zusammen
        /// </summary>
        /// <param name="ex">
        /// der Exception, aus der der Meldungstext zusammengesetzt wird
        /// </param>
        public static string GetString(Exception ex) {
            string innerMessage = (ex.InnerException != null) ? ("\n" + ex.InnerException.Message) : "";
            return ex.Message + innerMessage;
        }

        /// <summary>
        /// liefert den Titel zur Meldungsart
        /// </summary>
        /// <param name="message">
        /// die Meldungsart
        /// </param>
        public static string GetString(EnumMessage message) {
            switch (message) {
                case EnumMessage.Error:
                    return Properties.Resources.TTL_Error;
                case EnumMessage.Info:
                    return Properties.Resources.TTL_INFO;
                case EnumMessage.Message:
                    return Properties.Resources.TTL_Message;
                case EnumMessage.Warning:
                    return Properties.Resources.TTL_Warning;
                default:
                    return Properties.Resources.TTL_Warning;
            }
        }


        /// <summary>
        /// Infomeldung beim Demo-Start
        /// </summary>
        public static void ShowDemoMessage(string programName) {
            Dialogs.MessageBox.Show(Properties.Resources.MSG_DemoProgram,
                            Properties.Resources.TTL_Demo,
                            MessageBoxButtons.OK, 
                            MessageBoxIcon.Asterisk);
        }

        /// <summary>
        /// Error Meldung ausgeben
        /// </summary>
        /// <param name="message"></param>
        public static void ShowError(string message) {
            Dialogs.MessageBox.Show(message, Properties.Resources.TTL_Error, 
                            MessageBoxButtons.OK, MessageBoxIcon.Hand);
        }
        /// <summary>
        /// Error Meldung ausgeben
        /// </summary>
        /// <param name="ex"></param>
        public static void ShowError(Exception ex) {
            string message = ((ex.InnerException != null)) 
                                        ? (ex.Message + "\n\n" + ex.InnerException.Message)
                                        : (ex.Message);
            ShowError(message);
        }
        /// <summary>
        /// infomeldung anzeigen
        /// </summary>
        public static void ShowInfo(string message) {
            Dialogs.MessageBox.Show(message, Properties.Resources.TTL_INFO, 
                            MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
        }

        /// <summary>
        /// zeigt eine Standard - Message
        /// </summary>
        public static DialogResult ShowMessage(string message, MessageBoxButtons buttons) {
            MessageBoxDefaultButton defaultButton = (buttons == MessageBoxButtons.OK) ? MessageBoxDefaultButton.Button1 : MessageBoxDefaultButton.Button2;
            return Dialogs.MessageBox.Show(message, Properties.Resources.TTL_Message, 
                                    buttons, MessageBoxIcon.Exclamation, defaultButton);
        }

        /// <summary>
        /// Warnmeldung
        /// </summary>
        public static DialogResult ShowWarning(string message, MessageBoxButtons buttons) {
            MessageBoxDefaultButton defaultButton = (buttons == MessageBoxButtons.OK) ? MessageBoxDefaultButton.Button1 : MessageBoxDefaultButton.Button2;
            return Dialogs.MessageBox.Show(message, Properties.Resources.TTL_Warning, 
                                    buttons, MessageBoxIcon.Exclamation, defaultButton);
        }

        /// <summary>
        /// Ja / Nein Meldung
        /// </summary>
        public static DialogResult ShowQuestion(string question, MessageBoxButtons buttons) {
            MessageBoxDefaultButton defaultButton = (buttons == MessageBoxButtons.OK) ? MessageBoxDefaultButton.Button1 : MessageBoxDefaultButton.Button2;
            return Dialogs.MessageBox.Show(question, Properties.Resources.TTL_Question, 
                                    buttons, MessageBoxIcon.Question, defaultButton);
        }
        /// <summary>
        /// öffnet ein Message-Fenster mit Ja-Nein-Antworten und der Auswahl "für alle"
        /// </summary>
        /// <param name="question">
        /// Frage
        /// </param>
        /// <param name="isAllSelect">
        /// Auswahl "für alle", wird nach dem Schließen zurückgegeben
        /// </param>
        public static DialogResult ShowQuestion(string question, MessageBoxButtons buttons, ref bool isAllSelect) {
            MessageBoxDefaultButton defaultButton = (buttons == MessageBoxButtons.OK) ? MessageBoxDefaultButton.Button1 : MessageBoxDefaultButton.Button2;
            Dialogs.MessageBox.IsAllChecked = isAllSelect;
            DialogResult result = Dialogs.MessageBox.Show(question, Properties.Resources.TTL_Question, 
                                                buttons, MessageBoxIcon.Question, defaultButton, true); 
            isAllSelect = Dialogs.MessageBox.IsAllChecked;
            return result;
        }
    }
}
