/*
 * Listens for UDP multicast datagrams and passes each one to subscribers as a UTF-8 string.
 * Connect builds a UDP socket, binds it to the given port on all local addresses, joins the group
 * and starts the first asynchronous receive. OnDataReceived decodes the datagram into Data, raises
 * ReceivedData and then starts the next receive. This keeps exactly one receive outstanding until
 * Disconnect closes the socket. Socket errors are shown in a message box instead of being thrown.
 */
using System;
using System.Text;

namespace Zennelia.Common
{
    public class Multicast
    {
        /// <summary>
        /// State object for one BeginReceive. It carries the socket and a buffer of 3000 bytes, so
        /// each datagram is read into a fresh array.
        /// </summary>
        public class CSocketPacket
        {
            public System.Net.Sockets.Socket Socket;
            public byte[] Data = new byte[3000];
        }


        //#############################################################################################################
        #region "Delegates"

        public delegate void ReceivedEvent(object sender, EventArgs e);
        /// <summary>
        /// Raised on the thread that runs the receive callback, which is not necessarily the UI
        /// thread. Handlers read the message through Data.
        /// </summary>
        public event ReceivedEvent ReceivedData;
        #endregion


        //#############################################################################################################
        #region "Fields"

        private IAsyncResult _asyncResult;
        /// <summary>
        /// Created once in WaitForData and reused for every receive.
        /// </summary>
        private AsyncCallback _pfnCallBack;         // callback
        private System.Net.Sockets.Socket _socket;	// socket
        /// <summary>
        /// Holds the latest message. The next receive starts only after the event handlers return,
        /// so the value stays the same while they run.
        /// </summary>
        private string _data;
        #endregion


        //#############################################################################################################
        #region "Konstruktoren "

        public Multicast()
        {
            _asyncResult = null;
            _pfnCallBack = null;
            _socket = null;
            _data = null;
        }

        public bool Connect(string multicastGroupIP, int portNumber)
        {
            bool returnCode = true;

            try
            {
                // Reconnecting replaces any previous socket. The old one is closed first, which
                // makes its pending receive end with ObjectDisposedException.
                if (_socket != null)
                {
                    if (_socket.Connected)
                    {
                        _socket.EndConnect(_asyncResult);
                    }
                    _socket.Close();
                }

                _socket = new System.Net.Sockets.Socket(System.Net.Sockets.AddressFamily.InterNetwork,
                                        System.Net.Sockets.SocketType.Dgram,
                                        System.Net.Sockets.ProtocolType.Udp);

                System.Net.IPAddress ipAddressMulti = System.Net.IPAddress.Parse(multicastGroupIP);

                // Binding to IPAddress.Any on the group's port receives datagrams sent to that
                // port through any local interface.
                System.Net.IPEndPoint ipEndPoint = new System.Net.IPEndPoint(System.Net.IPAddress.Any, portNumber);

                _socket.Bind(ipEndPoint);
                // Joins the group on the interface the system chooses (IPAddress.Any). Without
                // this membership, datagrams sent to the group are not delivered.
                _socket.SetSocketOption(System.Net.Sockets.SocketOptionLevel.IP,
                                        System.Net.Sockets.SocketOptionName.AddMembership,
                                        new System.Net.Sockets.MulticastOption(ipAddressMulti, System.Net.IPAddress.Any));

                WaitForData();

            }
            catch (System.Net.Sockets.SocketException se)
            {
                System.Windows.Forms.MessageBox.Show(se.Message);
                returnCode = false;
            }
            return returnCode;

        }

        /// <summary>
        /// Close connect socket to multicast.
        /// </summary>
        public void Disconnect()
        {
            try
            {
                if (_socket != null)
                {
                    // After Close, the pending BeginReceive completes and EndReceive throws
                    // ObjectDisposedException. OnDataReceived catches it and stops the receive
                    // loop.
                    _socket.Close();
                }
            }
            catch (System.Net.Sockets.SocketException se)
            {
                System.Windows.Forms.MessageBox.Show(se.Message);
            }
        }
        #endregion

        public string Data
        {
        get
                {
                return _data;
                }
            }


        //#############################################################################################################
        #region "Methods"

        /// <summary>
        /// Start waiting for data.
        /// </summary>
        protected void WaitForData()
        {
            try
            {
                // The callback delegate is created lazily on first use and then shared by all
                // later receives.
                if (_pfnCallBack == null) _pfnCallBack = new AsyncCallback(OnDataReceived);
                CSocketPacket theSocPkt = new CSocketPacket();
                theSocPkt.Socket = _socket;

                // Start listening to the data asynchronously
                _asyncResult = _socket.BeginReceive(theSocPkt.Data,
                                                    0, theSocPkt.Data.Length,
                                                    System.Net.Sockets.SocketFlags.None,
                                                    _pfnCallBack,
                                                    theSocPkt);
            }
            catch (System.Net.Sockets.SocketException se)
            {
                System.Windows.Forms.MessageBox.Show(se.Message);
            }
        }

        /// <summary>
        /// Triggered event function when receiving data.
        /// </summary>
        public void OnDataReceived(IAsyncResult async)
        {
            try
            {
                CSocketPacket theSockId = (CSocketPacket)async.AsyncState;
                // EndReceive returns the datagram's length in bytes. For example, a 5-byte
                // datagram gives iRx = 5, and only Data[0..4] is decoded.
                int iRx = theSockId.Socket.EndReceive(async);

                // UTF-8 never gives more characters than bytes, so iRx + 1 slots are always
                // enough. charLen then sets how many are used.
                char[] chars = new char[iRx + 1];
                // A new decoder is used for each datagram, so no partial character state carries
                // over from one message to the next.
                System.Text.Decoder d = System.Text.Encoding.UTF8.GetDecoder();
                int charLen = d.GetChars(theSockId.Data, 0, iRx, chars, 0);
                _data = new string(chars, 0, charLen);

                if (ReceivedData != null)
                {
                    ReceivedData(this, EventArgs.Empty);
                }

                // Starting the next receive only after handlers return keeps messages in order and
                // means they never overlap.
                WaitForData();
            }
            catch (ObjectDisposedException)
            {
                // Expected after Disconnect or a reconnect. It is logged to an attached debugger
                // and ends the loop without starting another receive.
                System.Diagnostics.Debugger.Log(0, "1", "\nOnDataReceived: Socket has been closed\n");
            }
            catch (System.Net.Sockets.SocketException se)
            {
                System.Windows.Forms.MessageBox.Show(se.Message);
            }
        }
        #endregion

    }
}
