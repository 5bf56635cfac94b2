// Stand-in for the third-party VaxTeleSIP COM SIP server engine, written from how garmeRo calls it
// (no maker's docs or code): plain SIP over UDP, no RTP/audio, no digest authentication, no codec work.
// This file: parsing a SIP message and reading its URIs and parameters (RFC 3261 basics).
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Net.Sockets;

namespace VAXTELESERVERSIPLib
{
    internal class SipMsg
    {
        public string Method, RUri, Reason, Body = "";
        public int Status;
        public readonly List<KeyValuePair<string, string>> H = new List<KeyValuePair<string, string>>();
        public bool IsReq { get { return Method != null; } }

        /// <summary>
        /// The RFC 3261 compact forms s (Subject) and e (Content-Encoding) are not mapped, so such
        /// headers stay under their one-letter name.
        /// </summary>
        static readonly Dictionary<string, string> Compact = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase)
        { {"v","Via"}, {"f","From"}, {"t","To"}, {"i","Call-ID"}, {"m","Contact"}, {"l","Content-Length"},
          {"c","Content-Type"}, {"r","Refer-To"}, {"k","Supported"}, {"o","Event"}, {"b","Referred-By"} };

        public string this[string name]
        {
            // Gives the first header line only; values joined by commas on one line, which RFC
            // 3261 treats as separate headers, come back as one string.
            get { foreach (var h in H) if (h.Key.Equals(name, StringComparison.OrdinalIgnoreCase)) return h.Value; return null; }
        }
        public IEnumerable<string> All(string name)
        {
            return H.Where(h => h.Key.Equals(name, StringComparison.OrdinalIgnoreCase)).Select(h => h.Value);
        }

        public static SipMsg Parse(string text)
        {
            text = text.Replace("\r\n", "\n");
            int e = text.IndexOf("\n\n", StringComparison.Ordinal);
            var lines = (e < 0 ? text : text.Substring(0, e)).Split('\n');
            var m = new SipMsg { Body = e < 0 ? "" : text.Substring(e + 2).Replace("\n", "\r\n") };
            var first = lines[0].Split(new[] { ' ' }, 3);
            if (first.Length < 3) return null;
            if (first[0] == "SIP/2.0") { if (!int.TryParse(first[1], out m.Status)) return null; m.Reason = first[2]; }
            else if (first[2] == "SIP/2.0") { m.Method = first[0].ToUpperInvariant(); m.RUri = first[1]; }
            else return null;
            for (int i = 1; i < lines.Length; i++)
            {
                string l = lines[i];
                if (l.Length > 0 && (l[0] == ' ' || l[0] == '\t') && m.H.Count > 0)
                { var last = m.H[m.H.Count - 1]; m.H[m.H.Count - 1] = new KeyValuePair<string, string>(last.Key, last.Value + " " + l.Trim()); continue; }
                int c = l.IndexOf(':');
                if (c <= 0) continue;
                string n = l.Substring(0, c).Trim(), full;
                m.H.Add(new KeyValuePair<string, string>(Compact.TryGetValue(n, out full) ? full : n, l.Substring(c + 1).Trim()));
            }
            int len;
            if (int.TryParse(m["Content-Length"], out len) && len < m.Body.Length) m.Body = m.Body.Substring(0, len);
            return m["Call-ID"] == null || m["CSeq"] == null ? null : m;
        }

        public int CSeqNum { get { int n; int.TryParse(this["CSeq"].Split(' ')[0], out n); return n; } }
        public string CSeqMethod { get { var p = this["CSeq"].Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries); return p.Length > 1 ? p[1].ToUpperInvariant() : ""; } }
        public string Branch { get { return Param(this["Via"], "branch") ?? ""; } }
        public string TxKey { get { return Branch + "|" + this["Call-ID"] + "|" + this["CSeq"]; } }

        /// <summary>The URI of a name-addr ("Bob" &lt;sip:b@h&gt;;tag=1 gives sip:b@h).</summary>
        public static string Uri(string v)
        {
            if (v == null) return "";
            int a = v.IndexOf('<'), b = a < 0 ? -1 : v.IndexOf('>', a);
            if (b > a) return v.Substring(a + 1, b - a - 1).Trim();
            int s = v.IndexOf(';');
            return (s < 0 ? v : v.Substring(0, s)).Trim();
        }

        /// <summary>A header parameter after the URI (tag, expires, branch, rport); "" when it has no value.</summary>
        public static string Param(string v, string p)
        {
            if (v == null) return null;
            int gt = v.LastIndexOf('>');
            string s = gt >= 0 ? v.Substring(gt + 1) : v;
            int c = s.IndexOf(',');
            if (c >= 0 && gt < 0) s = s.Substring(0, c);
            foreach (var part in s.Split(';').Skip(1))
            {
                var kv = part.Split(new[] { '=' }, 2);
                if (kv[0].Trim().Equals(p, StringComparison.OrdinalIgnoreCase)) return kv.Length > 1 ? kv[1].Trim() : "";
            }
            return null;
        }

        static string NoScheme(string uri)
        {
            uri = (uri ?? "").Trim().Trim('<', '>');
            foreach (var s in new[] { "sip:", "sips:", "tel:" })
                if (uri.StartsWith(s, StringComparison.OrdinalIgnoreCase)) return uri.Substring(s.Length);
            return uri;
        }

        /// <summary>The user part (sip:201@host gives 201; a tel: URI gives its number; no user gives "").</summary>
        public static string User(string uri)
        {
            string u = NoScheme(uri);
            int at = u.IndexOf('@');
            if (at < 0) return (uri ?? "").Trim().StartsWith("tel:", StringComparison.OrdinalIgnoreCase) ? u.Split(';')[0] : "";
            u = u.Substring(0, at);
            int c = u.IndexOfAny(new[] { ':', ';' });
            return System.Uri.UnescapeDataString(c >= 0 ? u.Substring(0, c) : u);
        }

        /// <summary>host[:port] of a URI or of a bare "host:port".</summary>
        public static string HostPort(string uri)
        {
            string u = NoScheme(uri);
            u = u.Substring(u.IndexOf('@') + 1);
            int c = u.IndexOfAny(new[] { ';', '?', '>' });
            return c >= 0 ? u.Substring(0, c) : u;
        }

        /// <summary>The address a URI or host[:port] names (default port 5060), or null.</summary>
        public static IPEndPoint Ep(string uri)
        {
            string hp = HostPort(uri), h = hp;
            int port = 5060, c = hp.LastIndexOf(':');
            if (c > 0 && hp.IndexOf(':') == c) { h = hp.Substring(0, c); if (!int.TryParse(hp.Substring(c + 1), out port)) return null; }
            if (h == "") return null;
            IPAddress ip;
            // A host name is resolved by address lookup alone, taking the first IPv4 address; the
            // SRV lookup of RFC 3263 is not made.
            if (!IPAddress.TryParse(h, out ip))
                try { ip = Dns.GetHostAddresses(h).FirstOrDefault(a => a.AddressFamily == AddressFamily.InterNetwork); }
                catch (Exception) { ip = null; }
            return ip == null ? null : new IPEndPoint(ip, port);
        }
    }
}
