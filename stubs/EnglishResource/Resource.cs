// Stand-in for English.Resource, the COM string table (a language resource DLL) the agent desktop makes with
// CreateObject("English.Resource") (frmACDAgent.2.vb) and reads with objRes.LoadString(id) for every text of its
// windows, menus, tooltips and messages. Without COM, Visual Basic's CreateObject finds this class by its ProgId
// among the assemblies beside the program. The strings are read from English.Resource.txt, which ships next to
// this assembly: one "id<TAB>text" line each, lines starting with # are comments. An id with no line gives "".
using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;

namespace English
{
    [ComVisible(true)]
    [ProgId("English.Resource")]
    public class Resource
    {
        private readonly Dictionary<int, string> strings = new Dictionary<int, string>();

        public Resource()
        {
            string file = Path.Combine(Path.GetDirectoryName(typeof(Resource).Assembly.Location), "English.Resource.txt");
            foreach (string line in File.ReadAllLines(file, Encoding.UTF8))
            {
                if (line.Length == 0 || line[0] == '#')
                    continue;
                int tab = line.IndexOf('\t');
                int id;
                if (tab > 0 && int.TryParse(line.Substring(0, tab), out id))
                    strings[id] = line.Substring(tab + 1);
            }
        }

        public string LoadString(int id)
        {
            string text;
            return strings.TryGetValue(id, out text) ? text : "";
        }
    }
}
