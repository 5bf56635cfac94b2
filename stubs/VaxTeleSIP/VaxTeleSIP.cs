// Stand-in for the third-party VaxTeleSIP COM SIP server engine, written from how garmeRo calls it
// (cServerCOM.vb and its callers; no maker's docs or code): plain SIP over UDP, no RTP/audio, no digest
// authentication, no codec work (SDP only names the codecs of the digit lists).
// Events are posted to the SynchronizationContext of the thread that called Initialize (the UI thread),
// or, without one, raised in order on one event thread; never inside one of the engine's own methods.
// SIP is answered by the receive thread, so slow event handlers do not hold up replies.
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;

namespace VAXTELESERVERSIPLib
{
    public delegate void OnRegisterUserHandler(string user, string domain, int regId);
    public delegate void OnRegisterUserSuccessHandler(string user);
    public delegate void OnLineRegisterFailedHandler(int lineId, int status, string reason);
    public delegate void OnLineRegisterSuccessHandler(int lineId);
    public delegate void OnLineUnRegisterSuccessHandler(string lineName);
    public delegate void OnIncomingCallFromUserHandler(int callId, string user, string callFrom, string callTo, string fromURI, string toURI, string fromIP, int fromPort);
    public delegate void OnIncomingCallAnonymousHandler(int callId, string callFrom, string callTo, string fromURI, string toURI, string fromIP, int fromPort);
    public delegate void OnIncomingCallFromLineHandler(int callId, int lineId, string callFrom, string callTo, string fromURI, string toURI, string fromIP, int fromPort);
    public delegate void OnProvisionalResponseHandler(int callId, int status, string reason);
    public delegate void CallIdHandler(int callId);
    public delegate void OnTransferCallBlindHandler(int callId, string transferee, string transferTo, string transferToURI);
    public delegate void OnTransferCallAttendHandler(int callId, int transferToCallId);
    public delegate void OnDigitDetectDTMFHandler(int sessionId, int callId, int digit);
    public delegate void OnVaxTeleTickHandler(int tickId);
    public delegate void OnPlayWaveToSessionDoneHandler(int waveId, int sessionId);
    public delegate void DiagnosticHandler(string msg, string ip, string port);

    public class VaxTeleSIP
    {
        public event OnRegisterUserHandler OnRegisterUser;
        public event OnRegisterUserSuccessHandler OnRegisterUserSuccess;
        public event OnLineRegisterFailedHandler OnLineRegisterFailed;
        public event OnLineRegisterSuccessHandler OnLineRegisterSuccess;
        public event OnLineUnRegisterSuccessHandler OnLineUnRegisterSuccess;
        public event OnIncomingCallFromUserHandler OnIncomingCallFromUser;
        public event OnIncomingCallAnonymousHandler OnIncomingCallAnonymous;
        public event OnIncomingCallFromLineHandler OnIncomingCallFromLine;
        public event OnProvisionalResponseHandler OnProvisionalResponse;
        public event CallIdHandler OnDialCallConnected, OnAcceptIncomingCallConnected, OnDisconnectCall,
            OnIncomingCallCancel, OnDialCallTimeOut, OnHoldCall, OffHoldCall;
        public event OnTransferCallBlindHandler OnTransferCallBlind;
        public event OnTransferCallAttendHandler OnTransferCallAttend;
        public event OnDigitDetectDTMFHandler OnDigitDetectDTMF;
        public event OnVaxTeleTickHandler OnVaxTeleTick;
        public event OnPlayWaveToSessionDoneHandler OnPlayWaveToSessionDone;
        public event DiagnosticHandler OnIncomingDiagnostic, OnOutgoingDiagnostic;

        class Call
        {
            public int Id, Session = -1, Tone = -1, CSeq, SdpVer;
            public bool Out, Up, Acked, Final, Gone, Transfer;
            public string CallId, LocalTag, Local, Remote, Target, InvTo, InvBranch, Codecs = "", Offer = "";
            public IPEndPoint Peer, InvSrc;
            public SipMsg Inv;
            public Timer T;
            public DateTime GoneAt;
        }
        class Sess { public int Id, Wave = -1, PlayTok, Detect; public Timer Play; public string Rec; public DateTime RecFrom; public double RecSecs; public bool RecPaused; }
        class Line { public string Id, User, Display, Realm, CallId; public IPEndPoint Ep; public int CSeq; public Timer T; }
        class Binding { public string User, Contact; public IPEndPoint Src; public DateTime Until; }
        class Reg { public int Id; public string User, Contact; public int Expires; public SipMsg Req; public IPEndPoint Src; public Timer T; }
        class Tx { public string Resp; public IPEndPoint Ep; public DateTime At = DateTime.UtcNow; }

        const int RegWaitMs = 10000, LineRegWaitMs = 5000, GoneKeepSecs = 32;
        readonly object k = new object();
        Socket sock;
        SynchronizationContext ctx;
        BlockingCollection<Action> evq;
        int gen, rtpPort, port, waveSeq, sessSeq = 100000, callSeq = 200000, regSeq;
        string realm, host, licenseKey;
        DateTime lastPurge;
        readonly Random rnd = new Random();
        readonly Dictionary<string, string> users = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        readonly Dictionary<string, Binding> bindings = new Dictionary<string, Binding>(StringComparer.OrdinalIgnoreCase);
        readonly Dictionary<int, Reg> regs = new Dictionary<int, Reg>();
        readonly Dictionary<string, Line> lines = new Dictionary<string, Line>();
        readonly Dictionary<int, Call> calls = new Dictionary<int, Call>();
        readonly Dictionary<int, Sess> sessions = new Dictionary<int, Sess>();
        readonly Dictionary<int, KeyValuePair<string, double>> waves = new Dictionary<int, KeyValuePair<string, double>>();
        readonly Dictionary<int, Timer> ticks = new Dictionary<int, Timer>();
        readonly HashSet<int> tickBusy = new HashSet<int>();
        readonly Dictionary<string, Tx> tx = new Dictionary<string, Tx>();
        readonly HashSet<Timer> timers = new HashSet<Timer>();

        // ------------------------------------------------ plumbing ------------------------------------------------

        /// <summary>Runs f under the engine lock; any failure gives fail (unknown ids never throw).</summary>
        T Do<T>(Func<T> f, T fail)
        {
            lock (k) try { return f(); } catch (Exception e) { Console.Error.WriteLine("VaxTeleSIP: " + e); return fail; }
        }

        /// <summary>Queues an event for the Initialize thread's context or the event thread, in order.</summary>
        void Raise(Action a)
        {
            int g = gen;
            Action run = () => { if (g != gen) return; try { a(); } catch (Exception e) { Console.Error.WriteLine("VaxTeleSIP event handler: " + e); } };
            try { if (ctx != null) ctx.Post(_ => run(), null); else if (evq != null) evq.Add(run); }
            catch (Exception) { }
        }

        Timer After(int ms, Action a, int period = Timeout.Infinite)
        {
            int g = gen;
            Timer t = null;
            t = new Timer(_ =>
            {
                lock (k)
                {
                    if (g != gen || !timers.Contains(t)) return;
                    if (period == Timeout.Infinite) timers.Remove(t);
                    try { a(); } catch (Exception e) { Console.Error.WriteLine("VaxTeleSIP: " + e); }
                }
            }, null, Timeout.Infinite, Timeout.Infinite);
            timers.Add(t);
            t.Change(Math.Max(1, ms), period);
            return t;
        }
        void Kill(ref Timer t) { if (t != null) { timers.Remove(t); t.Dispose(); t = null; } }

        string Hex(int n) { var b = new byte[n]; rnd.NextBytes(b); return BitConverter.ToString(b).Replace("-", "").ToLowerInvariant(); }
        string NewBranch() { return "z9hG4bK" + Hex(8); }
        string Me(string user) { return "<sip:" + (string.IsNullOrEmpty(user) ? "" : user + "@") + host + ":" + port + ">"; }

        void Send(string m, IPEndPoint ep)
        {
            if (sock == null || ep == null) return;
            try { sock.SendTo(Encoding.UTF8.GetBytes(m), ep); } catch (Exception e) { Console.Error.WriteLine("VaxTeleSIP send: " + e.Message); }
            Raise(() => { var h = OnOutgoingDiagnostic; if (h != null) h(m, ep.Address.ToString(), ep.Port.ToString()); });
        }

        static string Tail(string extra, string body, string ctype)
        {
            return extra + (body != "" ? "Content-Type: " + ctype + "\r\n" : "") + "Content-Length: " + Encoding.UTF8.GetByteCount(body) + "\r\n\r\n" + body;
        }

        string Req(string method, string ruri, string branch, string from, string to, string callId, int cseq, string extra = "", string body = "", string ctype = null)
        {
            return method + " " + ruri + " SIP/2.0\r\nVia: SIP/2.0/UDP " + host + ":" + port + ";branch=" + branch + ";rport\r\nMax-Forwards: 70\r\n" +
                "From: " + from + "\r\nTo: " + to + "\r\nCall-ID: " + callId + "\r\nCSeq: " + cseq + " " + method + "\r\n" + Tail(extra, body, ctype);
        }

        /// <summary>Answers request q (copying Via/From/To/Call-ID/CSeq) to its source and keeps the answer for retransmissions.</summary>
        void Reply(SipMsg q, IPEndPoint src, int code, string reason, string toTag = null, string extra = "", string body = "", string ctype = null)
        {
            var sb = new StringBuilder("SIP/2.0 " + code + " " + reason + "\r\n");
            bool first = true;
            foreach (var via in q.All("Via"))
            {
                string v = via;
                if (first)
                {
                    int c = v.IndexOf(',');
                    string top = c < 0 ? v : v.Substring(0, c);
                    top = Regex.Replace(top, @";\s*rport(?=\s*(;|$))", ";rport=" + src.Port, RegexOptions.IgnoreCase) + ";received=" + src.Address;
                    v = top + (c < 0 ? "" : v.Substring(c));
                    first = false;
                }
                sb.Append("Via: ").Append(v).Append("\r\n");
            }
            string to = q["To"];
            if (toTag != null && code > 100 && SipMsg.Param(to, "tag") == null) to += ";tag=" + toTag;
            sb.Append("From: ").Append(q["From"]).Append("\r\nTo: ").Append(to).Append("\r\nCall-ID: ").Append(q["Call-ID"])
              .Append("\r\nCSeq: ").Append(q["CSeq"]).Append("\r\n").Append(Tail(extra, body, ctype));
            string r = sb.ToString();
            tx[q.TxKey] = new Tx { Resp = r, Ep = src };
            Send(r, src);
        }

        static readonly string[][] Codecs = { new[] { "3", "GSM/8000" }, new[] { "97", "iLBC/8000" }, new[] { "8", "PCMA/8000" }, new[] { "0", "PCMU/8000" }, new[] { "18", "G729/8000" } };

        /// <summary>A small SDP naming the codecs of the digit list (0 GSM, 1 iLBC, 2 PCMA, 3 PCMU, 4 G729); no RTP is ever sent.</summary>
        string Sdp(Call c, string dir)
        {
            var list = (c.Codecs ?? "").Where(ch => ch >= '0' && ch <= '4').Select(ch => Codecs[ch - '0']).Distinct().ToList();
            var m = Regex.Match(c.Offer ?? "", @"m=audio \d+ \S+ ([\d ]+)");
            if (m.Success)
            {
                var fmts = m.Groups[1].Value.Split(' ');
                var both = list.Where(x => (x[0] != "97" && fmts.Contains(x[0])) || c.Offer.IndexOf(" " + x[1], StringComparison.OrdinalIgnoreCase) >= 0).ToList();
                if (both.Count > 0) list = both;
            }
            if (list.Count == 0) list.Add(Codecs[3]);
            var sb = new StringBuilder("v=0\r\no=- " + c.Id + " " + (++c.SdpVer) + " IN IP4 " + host + "\r\ns=-\r\nc=IN IP4 " + host + "\r\nt=0 0\r\n");
            sb.Append("m=audio " + (rtpPort > 0 ? rtpPort : 10000) + " RTP/AVP " + string.Join(" ", list.Select(x => x[0])) + " 101\r\n");
            foreach (var x in list) sb.Append("a=rtpmap:" + x[0] + " " + x[1] + "\r\n");
            return sb.Append("a=rtpmap:101 telephone-event/8000\r\na=fmtp:101 0-15\r\na=" + dir + "\r\n").ToString();
        }

        static int DigitOf(string s)
        {
            s = (s ?? "").Trim().ToUpperInvariant();
            int n;
            if (int.TryParse(s, out n)) return n >= 0 && n <= 15 ? n : -1;
            int i = "0123456789*#ABCD".IndexOf(s.Length == 1 ? s[0] : '?');
            return i;
        }

        Call Live(int id) { Call c; return calls.TryGetValue(id, out c) && !c.Gone ? c : null; }
        Line LineOf(int id) { Line l; return lines.TryGetValue(id.ToString(), out l) ? l : null; }
        Call Dialog(SipMsg m) { string t = SipMsg.Param(m["To"], "tag"); return calls.Values.FirstOrDefault(c => !c.Gone && c.CallId == m["Call-ID"] && c.LocalTag == t); }

        void InDialog(Call c, string method, string extra = "", string body = "", string ctype = null)
        {
            Send(Req(method, c.Target, NewBranch(), c.Local, c.Remote, c.CallId, ++c.CSeq, extra, body, ctype), c.Peer);
        }
        void SendCancel(Call c) { Send(Req("CANCEL", c.Target, c.InvBranch, c.Local, c.InvTo, c.CallId, 1), c.Peer); }
        void End(Call c) { c.Gone = true; c.GoneAt = DateTime.UtcNow; c.Session = -1; c.Tone = -1; Kill(ref c.T); }

        // ------------------------------------------------ receiving ------------------------------------------------

        void Receive(Socket s)
        {
            var buf = new byte[65535];
            while (sock == s)
            {
                EndPoint ep = new IPEndPoint(IPAddress.Any, 0);
                int n;
                try { n = s.ReceiveFrom(buf, ref ep); }
                catch (SocketException) { continue; }
                catch (ObjectDisposedException) { return; }
                string text = Encoding.UTF8.GetString(buf, 0, n);
                var src = (IPEndPoint)ep;
                lock (k)
                {
                    if (sock != s) return;
                    try
                    {
                        var m = SipMsg.Parse(text);
                        if (m == null) continue;
                        Raise(() => { var h = OnIncomingDiagnostic; if (h != null) h(text, src.Address.ToString(), src.Port.ToString()); });
                        Purge();
                        if (m.IsReq) OnRequest(m, src); else OnResponse(m);
                    }
                    catch (Exception e) { Console.Error.WriteLine("VaxTeleSIP: " + e); }
                }
            }
        }

        void Purge()
        {
            var now = DateTime.UtcNow;
            if ((now - lastPurge).TotalSeconds < 5) return;
            lastPurge = now;
            foreach (var key in tx.Where(p => (now - p.Value.At).TotalSeconds > GoneKeepSecs).Select(p => p.Key).ToList()) tx.Remove(key);
            foreach (var c in calls.Values.Where(c => c.Gone && (now - c.GoneAt).TotalSeconds > GoneKeepSecs).ToList()) calls.Remove(c.Id);
        }

        void OnRequest(SipMsg m, IPEndPoint src)
        {
            if (m.Method != "ACK")
            {
                Tx t;
                if (tx.TryGetValue(m.TxKey, out t)) { if (t.Resp != null) Send(t.Resp, src); return; }   // a retransmission
                tx[m.TxKey] = new Tx();
            }
            Call c;
            switch (m.Method)
            {
                case "REGISTER": OnRegister(m, src); break;
                case "INVITE": OnInvite(m, src); break;
                case "ACK":
                    c = Dialog(m);
                    if (c != null && !c.Out && c.Up && !c.Acked)
                    {
                        c.Acked = true;
                        int id = c.Id;
                        Raise(() => { var h = OnAcceptIncomingCallConnected; if (h != null) h(id); });
                    }
                    break;
                case "CANCEL":
                    c = calls.Values.FirstOrDefault(x => !x.Out && !x.Gone && x.CallId == m["Call-ID"] && x.Inv.Branch == m.Branch);
                    if (c == null) { Reply(m, src, 481, "Call/Transaction Does Not Exist"); break; }
                    Reply(m, src, 200, "OK", c.LocalTag);
                    if (!c.Final)
                    {
                        c.Final = true;
                        Reply(c.Inv, c.InvSrc, 487, "Request Terminated", c.LocalTag);
                        End(c);
                        int id = c.Id;
                        Raise(() => { var h = OnIncomingCallCancel; if (h != null) h(id); });
                    }
                    break;
                case "BYE":
                    c = Dialog(m);
                    if (c == null) { Reply(m, src, 481, "Call/Transaction Does Not Exist"); break; }
                    Reply(m, src, 200, "OK");
                    End(c);
                    { int id = c.Id; Raise(() => { var h = OnDisconnectCall; if (h != null) h(id); }); }
                    break;
                case "INFO": OnInfo(m, src); break;
                case "REFER": OnRefer(m, src); break;
                case "OPTIONS": case "NOTIFY": Reply(m, src, 200, "OK"); break;
                default: Reply(m, src, 501, "Not Implemented"); break;
            }
        }

        void OnRegister(SipMsg m, IPEndPoint src)
        {
            string aor = SipMsg.Uri(m["To"]), user = SipMsg.User(aor), dom = SipMsg.HostPort(aor).Split(':')[0], contact = m["Contact"];
            int exp;
            if (!int.TryParse(SipMsg.Param(contact, "expires") ?? m["Expires"] ?? "3600", out exp)) exp = 3600;
            if (contact == null) { Reply(m, src, 200, "OK", Hex(4)); return; }
            if (contact.Trim() == "*" || exp == 0)
            {   // the engine has no unregister event: the binding is dropped and the phone answered at once
                bindings.Remove(user);
                Reply(m, src, 200, "OK", Hex(4), "Expires: 0\r\n");
                return;
            }
            var r = new Reg { Id = ++regSeq, User = user, Contact = SipMsg.Uri(contact), Expires = exp, Req = m, Src = src };
            if (users.ContainsKey(user))
            {   // the program decides with AuthClientRegister; no answer in time means refused
                regs[r.Id] = r;
                r.T = After(RegWaitMs, () => { if (regs.Remove(r.Id)) Reply(m, src, 403, "Forbidden", Hex(4)); });
            }
            else Reply(m, src, 404, "Not Found", Hex(4));
            int id = r.Id;
            Raise(() => { var h = OnRegisterUser; if (h != null) h(user, dom, id); });
        }

        void OnInvite(SipMsg m, IPEndPoint src)
        {
            Call c;
            if (SipMsg.Param(m["To"], "tag") != null)
            {   // re-INVITE: sendonly/inactive puts the call on hold, anything else takes it off
                c = Dialog(m);
                if (c == null) { Reply(m, src, 481, "Call/Transaction Does Not Exist"); return; }
                var d = Regex.Match(m.Body, @"a=(sendonly|inactive|recvonly|sendrecv)");
                string dir = d.Success ? d.Groups[1].Value : "sendrecv";
                bool hold = dir == "sendonly" || dir == "inactive";
                if (m["Contact"] != null) c.Target = SipMsg.Uri(m["Contact"]);
                if (m.Body != "") c.Offer = m.Body;
                Reply(m, src, 200, "OK", c.LocalTag, "Contact: " + Me(null) + "\r\n",
                      Sdp(c, dir == "sendonly" ? "recvonly" : dir == "recvonly" ? "sendonly" : dir), "application/sdp");
                int hid = c.Id;
                Raise(() => { var h = hold ? OnHoldCall : OffHoldCall; if (h != null) h(hid); });
                return;
            }
            c = new Call { Id = ++callSeq, CallId = m["Call-ID"], LocalTag = Hex(4), Remote = m["From"], Inv = m, InvSrc = src, Peer = src,
                           Target = SipMsg.Uri(m["Contact"] ?? m["From"]), Offer = m.Body };
            c.Local = m["To"] + ";tag=" + c.LocalTag;
            calls[c.Id] = c;
            Reply(m, src, 100, "Trying");
            string fromUri = SipMsg.Uri(m["From"]), toUri = SipMsg.Uri(m["To"]), from = SipMsg.User(fromUri), to = SipMsg.User(m.RUri), ip = src.Address.ToString();
            int id = c.Id, p = src.Port;
            Binding b;
            Line l = lines.Values.FirstOrDefault(x => src.Equals(x.Ep));
            if (bindings.TryGetValue(from, out b) && b.Until > DateTime.UtcNow && b.Src.Address.Equals(src.Address))
            {
                string u = b.User;
                Raise(() => { var h = OnIncomingCallFromUser; if (h != null) h(id, u, from, to, fromUri, toUri, ip, p); });
            }
            else if (l != null)
            {
                int lid = int.Parse(l.Id);
                Raise(() => { var h = OnIncomingCallFromLine; if (h != null) h(id, lid, from, to, fromUri, toUri, ip, p); });
            }
            else Raise(() => { var h = OnIncomingCallAnonymous; if (h != null) h(id, from, to, fromUri, toUri, ip, p); });
        }

        void OnInfo(SipMsg m, IPEndPoint src)
        {
            var c = Dialog(m);
            if (c == null) { Reply(m, src, 481, "Call/Transaction Does Not Exist"); return; }
            Reply(m, src, 200, "OK");
            string ct = (m["Content-Type"] ?? "").ToLowerInvariant(), sig = null;
            if (ct.StartsWith("application/dtmf-relay")) { var s = Regex.Match(m.Body, @"Signal\s*=\s*(\S+)", RegexOptions.IgnoreCase); if (s.Success) sig = s.Groups[1].Value; }
            else if (ct.StartsWith("application/dtmf")) sig = m.Body;
            int digit = DigitOf(sig);
            Sess ss;
            // Only digits sent in SIP INFO are reported; no RTP is received, so digits that a
            // phone sends as RTP telephone-events or as in-band tones never raise
            // OnDigitDetectDTMF, even though the SDP offers format 101.
            if (digit < 0 || !sessions.TryGetValue(c.Session, out ss) || ss.Detect == 0) return;
            int sid = ss.Id, cid = c.Id;
            Raise(() => { var h = OnDigitDetectDTMF; if (h != null) h(sid, cid, digit); });
        }

        void OnRefer(SipMsg m, IPEndPoint src)
        {
            var c = Dialog(m);
            if (c == null) { Reply(m, src, 481, "Call/Transaction Does Not Exist"); return; }
            string rt = m["Refer-To"];
            if (rt == null) { Reply(m, src, 400, "Missing Refer-To"); return; }
            Reply(m, src, 202, "Accepted");
            string uri = SipMsg.Uri(rt);
            int q = uri.IndexOf('?');
            string target = q < 0 ? uri : uri.Substring(0, q), hdrs = q < 0 ? "" : System.Uri.UnescapeDataString(uri.Substring(q + 1));
            var rep = Regex.Match(hdrs, @"(?:^|&)Replaces=([^;&]+)", RegexOptions.IgnoreCase);
            var other = rep.Success ? calls.Values.FirstOrDefault(x => !x.Gone && x != c && x.CallId == rep.Groups[1].Value) : null;
            c.Transfer = true;
            int id = c.Id;
            if (other != null) { int oid = other.Id; Raise(() => { var h = OnTransferCallAttend; if (h != null) h(id, oid); }); return; }
            string transferee = SipMsg.User(SipMsg.Uri(c.Local)), to = SipMsg.User(target);
            Raise(() => { var h = OnTransferCallBlind; if (h != null) h(id, transferee, to, target); });
        }

        void OnResponse(SipMsg m)
        {
            string from = SipMsg.Param(m["From"], "tag");
            if (m.CSeqMethod == "REGISTER")
            {
                var l = lines.Values.FirstOrDefault(x => x.CallId == m["Call-ID"] && x.CSeq == m.CSeqNum && x.T != null);
                if (l == null || m.Status < 200) return;
                Kill(ref l.T);
                int lid = int.Parse(l.Id), st = m.Status;
                string reason = m.Reason;
                if (st < 300) Raise(() => { var h = OnLineRegisterSuccess; if (h != null) h(lid); });
                else Raise(() => { var h = OnLineRegisterFailed; if (h != null) h(lid, st, reason); });
                return;
            }
            var c = calls.Values.FirstOrDefault(x => x.Out && x.CallId == m["Call-ID"] && x.LocalTag == from);
            if (c == null || m.CSeqMethod != "INVITE" || m.CSeqNum != 1) return;   // answers to our BYE/INFO/NOTIFY/CANCEL need nothing
            int id = c.Id, status = m.Status;
            if (status < 200)
            {
                if (c.Final || c.Gone) return;
                if (SipMsg.Param(m["To"], "tag") != null) c.Remote = m["To"];
                string reason = m.Reason;
                if (status > 100) Raise(() => { var h = OnProvisionalResponse; if (h != null) h(id, status, reason); });
            }
            else if (status < 300)
            {
                bool first = !c.Up;
                c.Remote = m["To"];
                if (m["Contact"] != null) c.Target = SipMsg.Uri(m["Contact"]);
                Send(Req("ACK", c.Target, NewBranch(), c.Local, c.Remote, c.CallId, 1), c.Peer);   // ACK to a 2xx is its own transaction
                if (!first) return;
                c.Up = c.Final = true;
                c.Offer = m.Body;
                Kill(ref c.T);
                if (c.Gone) { InDialog(c, "BYE"); return; }   // answered after CANCEL or CloseCall
                Raise(() => { var h = OnDialCallConnected; if (h != null) h(id); });
            }
            else
            {
                Send(Req("ACK", c.Target, c.InvBranch, c.Local, m["To"], c.CallId, 1), c.Peer);
                if (c.Final) return;
                c.Final = true;
                bool wasGone = c.Gone;
                End(c);
                if (!wasGone) Raise(() => { var h = OnDisconnectCall; if (h != null) h(id); });
            }
        }

        int Dial(string ruri, string from, string to, IPEndPoint ep, string codecs, int timeout, string me)
        {
            if (sock == null || ep == null) return -1;
            var c = new Call { Id = ++callSeq, Out = true, CallId = Hex(10) + "@" + host, LocalTag = Hex(4), Peer = ep, Target = ruri,
                               InvTo = to, Remote = to, InvBranch = NewBranch(), CSeq = 1, Codecs = codecs ?? "" };
            c.Local = from + ";tag=" + c.LocalTag;
            calls[c.Id] = c;
            Send(Req("INVITE", ruri, c.InvBranch, c.Local, to, c.CallId, 1, "Contact: " + Me(me) + "\r\n", Sdp(c, "sendrecv"), "application/sdp"), ep);
            if (timeout > 0)
                c.T = After(timeout * 1000, () =>
                {
                    if (c.Final || c.Gone) return;
                    SendCancel(c);
                    End(c);
                    int id = c.Id;
                    Raise(() => { var h = OnDialCallTimeOut; if (h != null) h(id); });
                });
            return c.Id;
        }

        void StopPlay(Sess s) { s.PlayTok++; s.Wave = -1; Kill(ref s.Play); }

        bool StopRec(Sess s)
        {
            if (s.Rec == null) return false;
            double secs = s.RecSecs + (s.RecPaused ? 0 : (DateTime.UtcNow - s.RecFrom).TotalSeconds);
            string path = s.Rec;
            s.Rec = null;
            // The file holds silence of the recorded length, since no audio arrives.
            WriteWav(path, secs);
            return true;
        }

        /// <summary>A silent 8 kHz 16-bit mono WAV file of the given length.</summary>
        static void WriteWav(string path, double secs)
        {
            int data = (int)(secs * 8000) * 2;
            using (var w = new BinaryWriter(File.Create(path)))
            {
                w.Write(Encoding.ASCII.GetBytes("RIFF")); w.Write(36 + data); w.Write(Encoding.ASCII.GetBytes("WAVEfmt "));
                w.Write(16); w.Write((short)1); w.Write((short)1); w.Write(8000); w.Write(16000); w.Write((short)2); w.Write((short)16);
                w.Write(Encoding.ASCII.GetBytes("data")); w.Write(data);
                w.Write(new byte[data]);
            }
        }

        /// <summary>Seconds of sound in a WAV file (data size / byte rate), 0 if the header cannot be read.</summary>
        static double WavSecs(string path)
        {
            try
            {
                using (var r = new BinaryReader(File.OpenRead(path)))
                {
                    Func<string> id = () => Encoding.ASCII.GetString(r.ReadBytes(4));
                    if (id() != "RIFF") return 0;
                    r.ReadInt32();
                    if (id() != "WAVE") return 0;
                    int rate = 0;
                    while (r.BaseStream.Position + 8 <= r.BaseStream.Length)
                    {
                        string ck = id();
                        long len = r.ReadUInt32();
                        if (ck == "fmt ") { r.ReadInt32(); r.ReadInt32(); rate = r.ReadInt32(); len -= 12; }
                        else if (ck == "data") return rate > 0 ? Math.Min(len, r.BaseStream.Length - r.BaseStream.Position) / (double)rate : 0;
                        r.BaseStream.Seek(len + (len & 1), SeekOrigin.Current);
                    }
                }
            }
            catch (Exception) { }
            return 0;
        }

        // ------------------------------------------------ methods ------------------------------------------------

        public void SetLicenseKey(string key) { lock (k) licenseKey = key; }

        public bool Initialize(string realm, string sipIP, int sipPort, string rtpIP, int rtpPort)
        {
            return Do(() =>
            {
                if (sock != null) return false;
                var ip = SipMsg.Ep(sipIP + ":0");
                if (ip == null) return false;
                var s = new Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp);
                try { s.ExclusiveAddressUse = true; s.Bind(new IPEndPoint(ip.Address, sipPort)); }   // Mono reuses addresses unless told
                catch (SocketException) { s.Close(); return false; }
                s.ReceiveTimeout = 1000;
                gen++;
                sock = s;
                port = ((IPEndPoint)s.LocalEndPoint).Port;
                this.realm = string.IsNullOrEmpty(realm) ? ip.Address.ToString() : realm;
                host = ip.Address.Equals(IPAddress.Any) ? this.realm : ip.Address.ToString();
                this.rtpPort = rtpPort;
                ctx = SynchronizationContext.Current;
                if (ctx == null)
                {
                    var q = evq = new BlockingCollection<Action>();
                    new Thread(() => { foreach (var a in q.GetConsumingEnumerable()) a(); }) { IsBackground = true, Name = "VaxTeleSIP events" }.Start();
                }
                new Thread(() => Receive(s)) { IsBackground = true, Name = "VaxTeleSIP SIP" }.Start();
                return true;
            }, false);
        }

        public void UnInitialize()
        {
            Do(() =>
            {
                if (sock == null) return 0;
                gen++;
                sock.Close();
                sock = null;
                foreach (var t in timers) t.Dispose();
                foreach (var s in sessions.Values) StopRec(s);
                timers.Clear(); users.Clear(); bindings.Clear(); regs.Clear(); lines.Clear(); calls.Clear(); sessions.Clear();
                waves.Clear(); ticks.Clear(); tickBusy.Clear(); tx.Clear();
                if (evq != null) evq.CompleteAdding();
                evq = null;
                ctx = null;
                return 0;
            }, 0);
        }

        public int PlayWaveLoadFile(string file)
        {
            return Do(() =>
            {
                string p = new[] { (file ?? "").Replace('\\', '/'), file }.FirstOrDefault(f => !string.IsNullOrEmpty(f) && File.Exists(f));
                if (p == null) return -1;
                waves[++waveSeq] = new KeyValuePair<string, double>(p, WavSecs(p));
                return waveSeq;
            }, -1);
        }

        public void PlayWaveUnLoadFile(int waveId) { Do(() => waves.Remove(waveId), false); }

        public bool PlayWaveStartToSession(int waveId, int sessionId, bool loop)
        {
            return Do(() =>
            {
                Sess s;
                if (!waves.ContainsKey(waveId) || !sessions.TryGetValue(sessionId, out s)) return false;
                StopPlay(s);
                s.Wave = waveId;
                if (!loop)
                {
                    int tok = s.PlayTok;
                    // Nothing is played: a timer of the file's length raises the done event when
                    // the sound would have ended. A file whose header cannot be read counts as 0
                    // s, so its event comes at once, and a looping wave has no timer and lasts
                    // until it is stopped.
                    s.Play = After((int)(waves[waveId].Value * 1000), () =>
                    {
                        if (s.PlayTok != tok || !sessions.ContainsKey(sessionId)) return;
                        s.Play = null;
                        s.Wave = -1;
                        Raise(() => { var h = OnPlayWaveToSessionDone; if (h != null) h(waveId, sessionId); });
                    });
                }
                return true;
            }, false);
        }

        public bool PlayWaveStopToSession(int sessionId) { return Do(() => { Sess s; if (!sessions.TryGetValue(sessionId, out s)) return false; StopPlay(s); return true; }, false); }

        public bool PlayWaveResetToSession(int sessionId) { return PlayWaveStopToSession(sessionId); }

        public bool RecordWaveStartToSession(string file, int sessionId)
        {
            return Do(() =>
            {
                Sess s;
                if (string.IsNullOrEmpty(file) || !sessions.TryGetValue(sessionId, out s)) return false;
                StopRec(s);
                string path = file.Replace('\\', '/'), dir = Path.GetDirectoryName(path);
                if (!string.IsNullOrEmpty(dir)) Directory.CreateDirectory(dir);
                WriteWav(path, 0);
                s.Rec = path; s.RecFrom = DateTime.UtcNow; s.RecSecs = 0; s.RecPaused = false;
                return true;
            }, false);
        }

        public bool RecordWaveStopToSession(int sessionId) { return Do(() => { Sess s; return sessions.TryGetValue(sessionId, out s) && StopRec(s); }, false); }

        /// <summary>enable pauses the recording, !enable resumes it.</summary>
        public bool RecordWavePauseToSession(bool enable, int sessionId)
        {
            return Do(() =>
            {
                Sess s;
                if (!sessions.TryGetValue(sessionId, out s) || s.Rec == null) return false;
                if (enable && !s.RecPaused) { s.RecSecs += (DateTime.UtcNow - s.RecFrom).TotalSeconds; s.RecPaused = true; }
                else if (!enable && s.RecPaused) { s.RecFrom = DateTime.UtcNow; s.RecPaused = false; }
                return true;
            }, false);
        }

        public bool AddUser(string user, string pwd)
        {
            return Do(() => { if (string.IsNullOrEmpty(user) || users.ContainsKey(user)) return false; users[user] = pwd; return true; }, false);
        }

        public bool AuthClientRegister(int regId)
        {
            return Do(() =>
            {
                Reg r;
                if (!regs.TryGetValue(regId, out r)) return false;
                regs.Remove(regId);
                Kill(ref r.T);
                bindings[r.User] = new Binding { User = r.User, Contact = r.Contact, Src = r.Src, Until = DateTime.UtcNow.AddSeconds(r.Expires) };
                Reply(r.Req, r.Src, 200, "OK", Hex(4), "Contact: <" + r.Contact + ">;expires=" + r.Expires + "\r\nExpires: " + r.Expires + "\r\n");
                string u = r.User;
                Raise(() => { var h = OnRegisterUserSuccess; if (h != null) h(u); });
                return true;
            }, false);
        }

        public void RemoveUser(string user) { Do(() => { bindings.Remove(user ?? ""); return users.Remove(user ?? ""); }, false); }

        public bool AddLine(string lineId, string user, string authUser, string authPwd, string display, string realm, string proxy, string outboundProxy)
        {
            return Do(() =>
            {
                int n;
                if (!int.TryParse(lineId, out n) || lines.ContainsKey(n.ToString())) return false;
                string r = SipMsg.HostPort(realm);
                string via = !string.IsNullOrEmpty(outboundProxy) ? outboundProxy : !string.IsNullOrEmpty(proxy) ? proxy : r;
                // authUser and authPwd are not kept, so a registrar that answers 401 or 407 makes
                // RegisterLine end in OnLineRegisterFailed with that status, and no retry with
                // credentials is sent.
                lines[n.ToString()] = new Line { Id = n.ToString(), User = user ?? "", Display = display ?? "", Realm = r, Ep = SipMsg.Ep(via), CallId = Hex(10) + "@" + host };
                return true;
            }, false);
        }

        void LineRegister(Line l, int expires)
        {
            string aor = "<sip:" + l.User + "@" + l.Realm + ">";
            Send(Req("REGISTER", "sip:" + l.Realm, NewBranch(), "\"" + l.Display + "\" " + aor + ";tag=" + Hex(4), aor, l.CallId, ++l.CSeq,
                     "Contact: " + Me(l.User) + "\r\nExpires: " + expires + "\r\n"), l.Ep);
        }

        public bool RegisterLine(int lineId)
        {
            return Do(() =>
            {
                var l = LineOf(lineId);
                if (l == null || l.Ep == null || sock == null) return false;
                Kill(ref l.T);
                LineRegister(l, 3600);
                l.T = After(LineRegWaitMs, () => { l.T = null; Raise(() => { var h = OnLineRegisterFailed; if (h != null) h(lineId, 408, "Request Timeout"); }); });
                return true;
            }, false);
        }

        /// <summary>Sends REGISTER Expires: 0 and reports success at once with the name AddLine was given (the id string).</summary>
        public bool UnRegisterLine(int lineId)
        {
            return Do(() =>
            {
                var l = LineOf(lineId);
                if (l == null) return false;
                Kill(ref l.T);
                if (l.Ep != null) LineRegister(l, 0);
                string name = l.Id;
                Raise(() => { var h = OnLineUnRegisterSuccess; if (h != null) h(name); });
                return true;
            }, false);
        }

        public void RemoveLine(int lineId) { Do(() => { var l = LineOf(lineId); if (l != null) { Kill(ref l.T); lines.Remove(l.Id); } return 0; }, 0); }

        public int DialCallToUser(string from, string toUser, string codecs, int timeout)
        {
            return Do(() =>
            {
                Binding b;
                if (!bindings.TryGetValue(toUser ?? "", out b) || b.Until < DateTime.UtcNow) return -1;
                return Dial(b.Contact, "\"" + from + "\" <sip:" + from + "@" + realm + ">", "<sip:" + toUser + "@" + realm + ">", b.Src, codecs, timeout, from);
            }, -1);
        }

        public int DialCallToLine(int lineId, string number, string codecs, int timeout)
        {
            return Do(() =>
            {
                var l = LineOf(lineId);
                if (l == null || string.IsNullOrEmpty(number)) return -1;
                string to = "sip:" + number + "@" + l.Realm;
                return Dial(to, "\"" + l.Display + "\" <sip:" + l.User + "@" + l.Realm + ">", "<" + to + ">", l.Ep, codecs, timeout, l.User);
            }, -1);
        }

        public int DialCallToURI(string fromURI, string toURI, string proxyURI, string login, string pwd, string codecs, int timeout)
        {
            return Do(() =>
            {
                if (string.IsNullOrEmpty(toURI) || string.IsNullOrEmpty(fromURI)) return -1;
                // login and pwd are unused: a 401 or 407 answer to the INVITE ends the call with
                // OnDisconnectCall, and no retry with credentials is sent.
                return Dial(toURI, "<" + fromURI + ">", "<" + toURI + ">", SipMsg.Ep(string.IsNullOrEmpty(proxyURI) ? toURI : proxyURI), codecs, timeout, SipMsg.User(fromURI));
            }, -1);
        }

        /// <summary>
        /// Only the tone session is remembered; no tone is sent, as no audio is.
        /// </summary>
        public bool EnableDialTone(int callId, int toneId) { return Do(() => { var c = Live(callId); if (c == null || !sessions.ContainsKey(toneId)) return false; c.Tone = toneId; return true; }, false); }

        public bool DisableDialTone(int callId) { return Do(() => { var c = Live(callId); if (c == null) return false; c.Tone = -1; return true; }, false); }

        public int CreateSession() { return Do(() => { var s = new Sess { Id = ++sessSeq }; sessions[s.Id] = s; return s.Id; }, -1); }

        /// <summary>A call is in at most one session: adding it moves it out of the one it was in.</summary>
        public bool AddCallToSession(int callId, int sessionId) { return Do(() => { var c = Live(callId); if (c == null || !sessions.ContainsKey(sessionId)) return false; c.Session = sessionId; return true; }, false); }

        public void CloseSession(int sessionId)
        {
            Do(() =>
            {
                Sess s;
                if (!sessions.TryGetValue(sessionId, out s)) return 0;
                StopPlay(s);
                StopRec(s);
                sessions.Remove(sessionId);
                foreach (var c in calls.Values.Where(c => c.Session == sessionId)) c.Session = -1;
                return 0;
            }, 0);
        }

        /// <summary>BYE when answered, CANCEL when our INVITE is unanswered, 486 when an incoming call is unanswered.</summary>
        public bool CloseCall(int callId)
        {
            return Do(() =>
            {
                var c = Live(callId);
                if (c == null) return false;
                if (c.Up) InDialog(c, "BYE");
                else if (c.Out) SendCancel(c);
                else { c.Final = true; Reply(c.Inv, c.InvSrc, 486, "Busy Here", c.LocalTag); }
                End(c);
                return true;
            }, false);
        }

        public bool RemoveCallToSession(int callId) { return Do(() => { var c = Live(callId); if (c == null) return false; c.Session = -1; return true; }, false); }

        bool Answer(int callId, string codecs)
        {
            var c = Live(callId);
            if (c == null || c.Out || c.Final) return false;
            if (!string.IsNullOrEmpty(codecs)) c.Codecs = codecs;
            c.Up = c.Final = true;
            Reply(c.Inv, c.InvSrc, 200, "OK", c.LocalTag, "Contact: " + Me(SipMsg.User(c.Inv.RUri)) + "\r\n", Sdp(c, "sendrecv"), "application/sdp");
            return true;
        }

        /// <summary>Answers an incoming call with 200 and a small SDP; the ACK raises OnAcceptIncomingCallConnected.</summary>
        public bool AcceptCall(int callId, string codecs, int timeout) { return Do(() => Answer(callId, codecs), false); }

        public bool SendResponse(int callId, int status, string reason, string codecs)
        {
            return Do(() =>
            {
                var c = Live(callId);
                if (c == null || c.Out || c.Final || status < 100 || status > 699) return false;
                if (status >= 200 && status < 300) return Answer(callId, codecs);
                Reply(c.Inv, c.InvSrc, status, reason ?? "", c.LocalTag);
                if (status >= 300) { c.Final = true; End(c); }
                return true;
            }, false);
        }

        /// <summary>True for a call with a pending REFER; tells the transferor it succeeded (NOTIFY sipfrag 200).</summary>
        public bool TransferCallAccept(int callId)
        {
            return Do(() =>
            {
                var c = Live(callId);
                if (c == null || !c.Transfer) return false;
                c.Transfer = false;
                InDialog(c, "NOTIFY", "Event: refer\r\nSubscription-State: terminated;reason=noresource\r\n", "SIP/2.0 200 OK\r\n", "message/sipfrag;version=2.0");
                return true;
            }, false);
        }

        /// <summary>Type 1 (in-band) needs audio, so only types 0 and 2 send SIP INFO (application/dtmf-relay).</summary>
        bool Info(int type, Call c, int digit)
        {
            if (c == null || !c.Up || digit < 0 || digit > 15) return false;
            if (type != 1) InDialog(c, "INFO", "", "Signal=" + "0123456789*#ABCD"[digit] + "\r\nDuration=160\r\n", "application/dtmf-relay");
            return true;
        }

        public bool DigitDTMF(int type, int callId, int digit) { return Do(() => Info(type, Live(callId), digit), false); }

        public bool DetectDTMF(int type, int sessionId, bool enable)
        {
            return Do(() =>
            {
                Sess s;
                if (!sessions.TryGetValue(sessionId, out s) || type < 0 || type > 30) return false;
                s.Detect = enable ? s.Detect | (1 << type) : s.Detect & ~(1 << type);
                return true;
            }, false);
        }

        /// <summary>id is a call id, or else a session id (every call in it).</summary>
        public object SendDTMF(int type, int id, string digits)
        {
            return Do<object>(() =>
            {
                var c = Live(id);
                var to = c != null ? new List<Call> { c } : calls.Values.Where(x => !x.Gone && x.Session == id && sessions.ContainsKey(id)).ToList();
                bool ok = to.Count > 0 && !string.IsNullOrEmpty(digits);
                foreach (var t in to) foreach (char ch in digits ?? "") ok &= Info(type, t, DigitOf(ch.ToString()));
                return ok;
            }, false);
        }

        public bool SetVaxTeleTick(int tickId, int ms)
        {
            return Do(() =>
            {
                if (ms <= 0 || sock == null) return false;
                Timer t;
                if (ticks.TryGetValue(tickId, out t)) Kill(ref t);
                ticks[tickId] = After(ms, () =>
                {
                    if (!tickBusy.Add(tickId)) return;   // the last tick is still waiting for its handler
                    Raise(() => { lock (k) tickBusy.Remove(tickId); var h = OnVaxTeleTick; if (h != null) h(tickId); });
                }, ms);
                return true;
            }, false);
        }

        public bool KillVaxTeleTick(int tickId)
        {
            return Do(() => { Timer t; if (!ticks.TryGetValue(tickId, out t)) return false; Kill(ref t); ticks.Remove(tickId); tickBusy.Remove(tickId); return true; }, false);
        }

        public int GetCallSession(int callId) { return Do(() => { var c = Live(callId); return c == null ? -1 : c.Session; }, -1); }
    }
}
