using System;
using System.IO;
using System.Collections;
using Zennelia.API;
using System.Diagnostics;

namespace AlvaNo.Common.Mail {

   /// <summary>
   /// Zusammenfﬂgung aller notwendigen Informationen
   /// </summary>
   public class MailClient {
      private static readonly string quot = new string('"',1);

      private string _subject;
      private string _body;
      private ArrayList _bcc, _recipients, _attachments;

      /// <summary>
      /// Creates an empty message with a placeholder 'To' address
      /// </summary>
      public MailClient() {
         _bcc         = new ArrayList();
         _recipients  = new ArrayList();
         _attachments = new ArrayList();
         _recipients.Add("empty");
      }

      /// <summary>
      /// Sets the 'To'-Header-Line
      /// </summary>
      public string To{
         get{return (string)_recipients[0];}
         set{_recipients[0]= value;}
      }
      /// <summary>
      /// Append an address to the 'Cc'-Header-Line
      /// </summary>
      /// <param name="cc">Address to be appended to 'Cc'</param>
      /// <returns>#Addresses after add</returns>
      public int AppendCc(string cc){
        _recipients.Add(cc);
         return _recipients.Count;
      }
      /// <summary>
      /// Append an address to the 'Bcc'-Header-Line
      /// </summary>
      /// <param name="bcc">Address to be appended to 'Bcc'</param>
      /// <returns>#Addresses after add</returns>
      public int AppendBCC(string bcc){
         _bcc.Add(bcc);
         return _bcc.Count;
      }
      /// <summary>
      /// Sets the Subject-Header
      /// </summary>
      public string Subject{
         get{return _subject;}
         set{_subject=value;}
      }
      /// <summary>
      /// Sets the Message-Body
      /// </summary>
      public string Body{
         get{return _body;}
         set{_body=value;}
      }
      /// <summary>
      /// Adds a Filename to the Attachments
      /// </summary>
      /// <param name="attachment">Filename</param>
      public void AppendAttach(string attachment){
         _attachments.Add(attachment);
      }
      /// <summary>
      /// Sends the Message.
      /// </summary>
      /// <returns>Returns the state (if file has all attributes filled)</returns>
      public bool Send(){
         if( To == null || Subject == null) return false;
   
         string strMailPath = FLDisk.TmpPath+"Mail.txt";

         StreamWriter outfile = new StreamWriter(strMailPath);
         outfile.WriteLine("To:"+_recipients[0]);
         outfile.WriteLine("Subject:"+_subject);

         string currStr = _body == null ? "" : _body;
         string[] buffer = currStr.Split('\n');
         foreach(string entry in buffer){
            outfile.WriteLine("Text:"+entry);
         }
         foreach(string attachment in _attachments){
            outfile.WriteLine("Attach:"+attachment);
         }
         outfile.Close();

         // Launch program and wait until file is done.
         Process p = new Process();
         p.StartInfo.FileName = FLDisk.ExePath+"SendMail.EXE";
         p.StartInfo.Arguments = "File:" + strMailPath;
         p.StartInfo.WindowStyle = ProcessWindowStyle.Hidden;
         p.Start();
         p.WaitForExit();
         p.Dispose();
         return true;
      }
   }
}
