/*
 * Queries an SNTP server over UDP, turns the reply's transmit time into local time at a fixed
 * UTC+9 offset, sets the machine clock from it unless debug mode is on, and returns that time as a
 * string. A random 8-byte value sent in the request's transmit field must come back in the reply's
 * originate field, which IsReplyToRequest checks before a reply is accepted. Every failure path
 * (network flagged down, an unusable server reply, a receive timeout or any other exception)
 * returns the current local time string instead.
 */
using System;
using System.Windows.Forms;

public class clsSNTP
{
    // SNTPサーバーから時刻を取得：ライブラリをクラス化
    public static string Get_SNTP_DateTime()
    {
        DateTime sBeforeDate;
        DateTime sAfterDate;

        System.Net.IPEndPoint ipEp;
        byte[] iSendData;
        byte[] iReceiveData;
        long l1;
        DateTime rDateTime;
        TimeSpan tsTimeSpan;

        //--------------------------------------------------------------------------------
        //      接続失敗の場合、処理終了。
        //--------------------------------------------------------------------------------
        try
        {
            //同期前の時間を取得
            sBeforeDate = DateTime.Now;

            // ネットワーク接続が行われていなければ処理終了
            if (global.m_iNET_STATUS != 0) {
                // Any nonzero network status skips the query and leaves the clock unchanged.
                return DateTime.Now.ToString();
            }

            // An empty server setting is replaced with a default host and written back to the
            // shared global, so later calls use it too.
            if (global.m_sNTP_SERVER_URL == "")
            {
                global.m_sNTP_SERVER_URL = "ntp.nict.jp";
            }
            // Binding to any address and port 0 lets the system choose the local port; ipEp is
            // then reused to receive each reply's sender.
            ipEp = new System.Net.IPEndPoint(System.Net.IPAddress.Any, 0);
            System.Net.Sockets.UdpClient udp = new System.Net.Sockets.UdpClient(ipEp);
            udp.Client.ReceiveTimeout = 5000;

            // A 48-byte packet is the basic NTP header; every field not set below stays zero.
            iSendData = new byte[48];
            iSendData[0] = 0xE3; //0xE3=11100011  LI=3:警報（未同期）,VN=4:バージョン4,Mode=3:クライアント
            iSendData[1] = 0x00; // Stratum
            iSendData[2] = 0x06; // Poll
            iSendData[3] = 0xEC; // Precision

            // 送信時刻欄に乱数を設定（応答の起点時刻欄と照合する）
            using (var rng = new System.Security.Cryptography.RNGCryptoServiceProvider())
            {
                byte[] nonce = new byte[8];
                rng.GetBytes(nonce);
                // Bytes 40 to 47 are the transmit timestamp field.
                Array.Copy(nonce, 0, iSendData, 40, 8);
            }

            // サーバーに送信
            udp.Send(iSendData, iSendData.GetLength(0), global.m_sNTP_SERVER_URL, 123);

            // サーバーから受信（送信した要求に対応する応答のみ採用）
            while (true)
            {
                // Receive times out when no datagram arrives, which throws and lands in the
                // catch.
                iReceiveData = udp.Receive(ref ipEp);
                // Datagrams that don't match are discarded and the loop reads again, each read
                // getting a fresh 5-second timeout.
                if (IsReplyToRequest(iSendData, iReceiveData, ipEp))
                {
                    break;
                }
            }

            // サーバーモード以外、またはStratum=0（Kiss-o'-Death）の場合は時刻を設定しない
            if ((iReceiveData[0] & 0x07) != 4 || iReceiveData[1] == 0)
            {
                return DateTime.Now.ToString();
            }

            // Serverの時計の値をバイト配列から変換して取得(秒の整数部分)
            l1 = ((long)iReceiveData[40] << 24) + ((long)iReceiveData[41] << 16) +
                    ((long)iReceiveData[42] << 8) + ((long)iReceiveData[43]);

            //Render of starting date ( from 1900 )
            rDateTime = new DateTime(1900, 01, 01);

            // Servertime 
            rDateTime = rDateTime.AddSeconds((double)l1);

            //Convert to local time (UTC+9)
            rDateTime = rDateTime.AddHours(9);

            // 自動時刻設定（デバッグモード以外）
            if (global.m_sDEBUG_MODE != "1")
            {
                // Both the date and the time are set from rDateTime; this branch is skipped when
                // debug mode is "1".
                Microsoft.VisualBasic.DateAndTime.DateString = rDateTime.ToString("yyyy/MM/dd");
                Microsoft.VisualBasic.DateAndTime.TimeString = rDateTime.ToString("yyyy/MM/dd HH:mm:ss");
            }

            sAfterDate = DateTime.Now;
            // Reads the clock back after setting it; a year before 2017 means the new time did not
            // take, so the warning is logged and also shown in a modal box that blocks until
            // dismissed.
            if (sAfterDate.Year < 2017)
            {
                var message = "★★★　警告　★★★\n\nＰＣの時間調整が正常に反映されていません。\n故障の可能性があります。\n\n --> 同期前=" + sBeforeDate.ToString("yyyy/MM/dd HH:mm:ss") + "\t同期後=" + DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss");
                global.Set_Log("clsNetTime", "Get_SNTP_DateTime", message);
                MessageBox.Show(message, "時間設定エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }

            //ログを記録
            tsTimeSpan = (DateTime.Now - sBeforeDate);

            // The span includes the clock change, so it is roughly how far the clock moved plus
            // the query time; a backward correction gives a negative span and is logged as OK.
            if (tsTimeSpan.TotalMinutes > 10)
            {
                global.Set_Log("clsNetTime", "Get_SNTP_DateTime", "★10分以上の時差がありました。 --> 同期前=" + sBeforeDate.ToString("yyyy/MM/dd HH:mm:ss") + "\t同期後=" + DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss"));
            }
            else
            {
                global.Set_Log("clsNetTime", "Get_SNTP_DateTime", "時間同期OK --> 同期前=" + sBeforeDate.ToString("yyyy/MM/dd HH:mm:ss") + "\t同期後=" + DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss"));
            }

            // Returns the server-derived time, formatted by the current culture.
            return rDateTime.ToString();

        }
        catch (Exception)
        {
            return DateTime.Now.ToString();
        }
    }

    // 応答の長さ・送信元ポート・起点時刻欄が送信した要求と一致するか確認
    private static bool IsReplyToRequest(byte[] request, byte[] reply, System.Net.IPEndPoint remote)
    {
        // Replies shorter than 48 bytes or not from port 123 are rejected before any byte is
        // indexed.
        if (reply == null || reply.Length < 48 || remote == null || remote.Port != 123)
        {
            return false;
        }
        // Bytes 24 to 31 of the reply are its originate timestamp, which a server fills with the
        // request's transmit field, here the random value.
        for (int i = 0; i < 8; i++)
        {
            if (reply[24 + i] != request[40 + i])
            {
                return false;
            }
        }
        return true;
    }
}
