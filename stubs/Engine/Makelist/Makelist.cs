// STAND-IN for the outside program Makelist.exe (stand initialization), which is not rebuilt: reads the inventory
// (input/TSAnnn.out) and growth curves (input/gc.inf) the toolbox wrote and writes one stand file per SPU (output/svlNNN.dat).
using System;
using System.Collections.Generic;
using System.IO;

namespace EngineStandIn
{
	public static class Makelist
	{
		public static int Main(string[] args)
		{
			RunFolders run = new RunFolders(Environment.CurrentDirectory);
			try
			{
				bool spatial = false;
				string ini = run.FindInput("makelist.ini");
				if (ini != null)
				{
					string[] lines = File.ReadAllLines(ini);
					spatial = lines.Length > 1 && lines[1].Trim() == "3";
				}
				GrowthCurves curves = new GrowthCurves(run.FindInput("gc.inf"));
				SortedDictionary<int, List<Stand>> bySpu = new SortedDictionary<int, List<Stand>>();
				foreach (string tsa in Directory.GetFiles(run.Input, "TSA*.out"))
				{
					foreach (string line in File.ReadAllLines(tsa))
					{
						string[] f = Num.Fields(line);
						if (f.Length < 13) continue;
						Stand s = FromInventory(f, spatial, curves);
						if (!bySpu.ContainsKey(s.SPUID)) bySpu[s.SPUID] = new List<Stand>();
						bySpu[s.SPUID].Add(s);
					}
				}
				foreach (KeyValuePair<int, List<Stand>> spu in bySpu)
				{
					StandFile.WriteMakelistOutput(Path.Combine(run.Output, string.Format("svl{0:D3}.dat", spu.Key)), spu.Value, spatial);
				}
				Console.WriteLine("Makelist stand-in: {0} SPU stand files written to {1}", bySpu.Count, run.Output);
				return 0;
			}
			catch (Exception e)
			{
				run.Fail(e);
				return 1;
			}
		}

		/// <summary>An inventory line: [polygon] SPU admin eco lastPassGC historicGC classifiers...
		/// historicDist lastPassDist area age historicDM lastPassDM delay landClass.</summary>
		public static Stand FromInventory(string[] f, bool spatial, GrowthCurves curves)
		{
			int lead = spatial ? 6 : 5;
			int n = f.Length;
			string[] classifiers = new string[n - lead - 8];
			Array.Copy(f, lead, classifiers, 0, classifiers.Length);
			Stand s = Stand.FromInventory(Num.I(f[lead - 5]), Num.D(f[n - 6]), Num.I(f[n - 5]), Num.I(f[lead - 2]), Num.I(f[n - 7]), classifiers, curves);
			s.Polygon = spatial ? f[0] : "0";
			return s;
		}
	}
}
