// STAND-IN for the outside engine programs (Makelist.exe, CBM.exe, CUDA Executor.exe), which are not rebuilt:
// shared file handling and the plain growth rules they compute with (stand files, growth curves, pools).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Text;

namespace EngineStandIn
{
	/// <summary>The engine's folders: paths.inf in the working folder names input, temp and output.</summary>
	public class RunFolders
	{
		public string Input, Temp, Output;

		public RunFolders(string workingDirectory)
		{
			string[] dirs = { "input", "temp", "output" };
			string pathsInf = Path.Combine(workingDirectory, "paths.inf");
			if (File.Exists(pathsInf))
			{
				string[] lines = File.ReadAllLines(pathsInf);
				for (int i = 0; i < 3 && i < lines.Length; i++)
				{
					string d = lines[i].Trim().Replace('\\', '/').Trim('/');
					if (d.StartsWith("./")) d = d.Substring(2);
					if (d.Length > 0) dirs[i] = d;
				}
			}
			Input = Path.Combine(workingDirectory, dirs[0]);
			Temp = Path.Combine(workingDirectory, dirs[1]);
			Output = Path.Combine(workingDirectory, dirs[2]);
			Directory.CreateDirectory(Temp);
			Directory.CreateDirectory(Output);
		}

		/// <summary>The failure marker the run client looks for.</summary>
		public void Fail(Exception e)
		{
			File.WriteAllText(Path.Combine(Temp, "failure"), e.ToString());
			Console.Error.WriteLine(e.ToString());
		}

		public string FindInput(string fileName)
		{
			foreach (string dir in new string[] { Input, Path.GetDirectoryName(Input) })
			{
				string p = Path.Combine(dir, fileName);
				if (File.Exists(p)) return p;
			}
			return null;
		}
	}

	/// <summary>Numbers as the engine reads and writes them: invariant culture, single spaces.</summary>
	public static class Num
	{
		public static readonly CultureInfo C = CultureInfo.InvariantCulture;

		public static string[] Fields(string line)
		{
			return line.Split(new char[] { ' ', '\t' }, StringSplitOptions.RemoveEmptyEntries);
		}

		public static double D(string s) { return double.Parse(s, NumberStyles.Float, C); }
		public static int I(string s) { return (int)Math.Round(D(s)); }
		public static string F(double v) { return v.ToString("0.######", C); }
	}

	/// <summary>gc.inf: per growth curve two blocks (softwood row, hardwood row), each a header
	/// "GCID lastAge step SpeciesTypeID 1 0" followed by "age volume" lines.</summary>
	public class GrowthCurves
	{
		private readonly Dictionary<int, List<List<double[]>>> curves = new Dictionary<int, List<List<double[]>>>();

		public GrowthCurves(string gcInf)
		{
			if (gcInf == null) return;
			List<double[]> current = null;
			foreach (string line in File.ReadAllLines(gcInf))
			{
				string[] f = Num.Fields(line);
				if (f.Length >= 6)
				{
					int gcid = Num.I(f[0]);
					if (!curves.ContainsKey(gcid)) curves[gcid] = new List<List<double[]>>();
					current = new List<double[]>();
					curves[gcid].Add(current);
				}
				else if (f.Length == 2 && current != null)
				{
					current.Add(new double[] { Num.D(f[0]), Num.D(f[1]) });
				}
			}
		}

		public bool Has(int gcid) { return curves.ContainsKey(gcid); }

		/// <summary>Adds a point to a curve row (0 softwood, 1 hardwood), in age order.</summary>
		public void Add(int gcid, int row, double age, double volume)
		{
			if (!curves.ContainsKey(gcid)) curves[gcid] = new List<List<double[]>>();
			while (curves[gcid].Count <= row) curves[gcid].Add(new List<double[]>());
			curves[gcid][row].Add(new double[] { age, volume });
		}

		/// <summary>Volume (m3/ha) of the row's curve at an age, linear between points, flat after the last.</summary>
		public double Volume(int gcid, int row, double age)
		{
			List<List<double[]>> blocks;
			if (!curves.TryGetValue(gcid, out blocks) || row >= blocks.Count || blocks[row].Count == 0) return 0;
			List<double[]> pts = blocks[row];
			if (age <= pts[0][0]) return pts[0][1];
			for (int i = 1; i < pts.Count; i++)
			{
				if (age <= pts[i][0])
				{
					double a0 = pts[i - 1][0], a1 = pts[i][0];
					return pts[i - 1][1] + (pts[i][1] - pts[i - 1][1]) * (age - a0) / (a1 - a0);
				}
			}
			return pts[pts.Count - 1][1];
		}
	}

	/// <summary>Biomass carbon (t/ha) of one species row from its merchantable volume, in fixed proportions.</summary>
	public class Biomass
	{
		public double Merch, Foliage, Other, SubMerch, Coarse, Fine;

		public static Biomass FromVolume(double volume)
		{
			Biomass b = new Biomass();
			b.Merch = volume * 0.225;
			b.Foliage = b.Merch * 0.10;
			b.Other = b.Merch * 0.30;
			b.SubMerch = b.Merch * 0.05;
			b.Coarse = b.AboveGround * 0.20;
			b.Fine = b.AboveGround * 0.02;
			return b;
		}

		public object Copy() { return MemberwiseClone(); }

		public double AboveGround { get { return Merch + Foliage + Other + SubMerch; } }
		public double BelowGround { get { return Coarse + Fine; } }
		public double Total { get { return AboveGround + BelowGround; } }
	}

	/// <summary>One stand (SVO) as the stand files hold it.</summary>
	public class Stand
	{
		public int SPUID;
		public double Area;
		public string Polygon = "0";
		public int CreationDisturbance, YearsSinceLastDist, YearsSinceLUC;
		public int[] GCID = new int[2], MgmtType = new int[2], MaturityType = new int[2], YearsInState = new int[2];
		public int Age;
		public Biomass[] Bio = { new Biomass(), new Biomass() };
		/// <summary>TotalSoil, VFast AG/BG, Fast AG/BG, Medium, Slow AG/BG, SW stem/branch snag, HW stem/branch snag, black carbon, peat (t/ha).</summary>
		public double[] Pools = new double[14];
		public string[] Classifiers = new string[0];
		public string[] Kyoto = { "0", "0", "0", "0", "0", "0" };

		/// <summary>A stand as stand initialization makes it from an inventory record: both species rows grown on the curve to the record's age.</summary>
		public static Stand FromInventory(int spu, double area, int age, int gcid, int lastDisturbance, string[] classifiers, GrowthCurves curves)
		{
			Stand s = new Stand();
			s.SPUID = spu;
			s.Area = area;
			s.Age = age;
			s.YearsSinceLastDist = age;
			s.CreationDisturbance = lastDisturbance;
			s.Classifiers = classifiers;
			for (int r = 0; r < 2; r++)
			{
				s.GCID[r] = gcid;
				s.YearsInState[r] = age;
				s.Bio[r] = Biomass.FromVolume(curves.Volume(gcid, r, age));
			}
			s.InitializeDeadOrganicMatter();
			return s;
		}

		/// <summary>Dead organic matter of a stand grown to its age: a share of its biomass, more with age.</summary>
		public void InitializeDeadOrganicMatter()
		{
			double total = Bio[0].Total + Bio[1].Total;
			double f = Math.Min(1.0, Age / 100.0);
			double[] share = { 0, 0.02, 0.04, 0.05, 0.06, 0.10, 0.15, 0.30, 0.03, 0.02, 0.02, 0.01, 0.005, 0 };
			for (int i = 1; i < 14; i++) Pools[i] = total * share[i] * (0.5 + f);
			SumSoil();
		}

		public Stand Part(double area)
		{
			Stand part = (Stand)MemberwiseClone();
			part.Pools = (double[])Pools.Clone();
			part.Bio = new Biomass[] { (Biomass)Bio[0].Copy(), (Biomass)Bio[1].Copy() };
			part.GCID = (int[])GCID.Clone();
			part.YearsInState = (int[])YearsInState.Clone();
			part.Area = area;
			Area -= area;
			return part;
		}

		public void SumSoil()
		{
			Pools[0] = DeadOrganicMatter;
		}

		public double DeadOrganicMatter
		{
			get { double d = 0; for (int i = 1; i < 14; i++) d += Pools[i]; return d; }
		}

		public string ClassifierKey { get { return string.Join(" ", Classifiers); } }
	}

	/// <summary>Stand files: "0 spatial" heading, then per stand an attribute line, two species lines,
	/// a pool line, a classifier line and a blank line.</summary>
	public static class StandFile
	{
		/// <summary>Species lines of the model run input (svlNNN.ini): row GCID mgmt maturity yearsInState age total merch foliage submerch other coarse fine.</summary>
		public static List<Stand> ReadRunInput(string path)
		{
			List<Stand> stands = new List<Stand>();
			List<string[]> block = new List<string[]>();
			string[] lines = File.ReadAllLines(path);
			for (int i = 1; i <= lines.Length; i++)
			{
				string[] f = i < lines.Length ? Num.Fields(lines[i]) : new string[0];
				if (f.Length > 0) { block.Add(f); continue; }
				if (block.Count >= 5) stands.Add(ParseRunInputBlock(block));
				block.Clear();
			}
			return stands;
		}

		private static Stand ParseRunInputBlock(List<string[]> b)
		{
			Stand s = new Stand();
			s.SPUID = Num.I(b[0][0]);
			s.Area = Num.D(b[0][1]);
			s.Polygon = b[0][2];
			s.CreationDisturbance = Num.I(b[0][3]);
			s.YearsSinceLastDist = Num.I(b[0][4]);
			s.YearsSinceLUC = Num.I(b[0][5]);
			for (int r = 0; r < 2; r++)
			{
				string[] f = b[1 + r];
				s.GCID[r] = Num.I(f[1]);
				s.MgmtType[r] = Num.I(f[2]);
				s.MaturityType[r] = Num.I(f[3]);
				s.YearsInState[r] = Num.I(f[4]);
				s.Age = Math.Max(s.Age, Num.I(f[5]));
				Biomass bio = new Biomass();
				bio.Merch = Num.D(f[7]); bio.Foliage = Num.D(f[8]); bio.SubMerch = Num.D(f[9]);
				bio.Other = Num.D(f[10]); bio.Coarse = Num.D(f[11]); bio.Fine = Num.D(f[12]);
				s.Bio[r] = bio;
			}
			for (int i = 0; i < 14; i++) s.Pools[i] = Num.D(b[3][i]);
			string[] c = b[4];
			s.Classifiers = new string[Math.Max(0, c.Length - 6)];
			Array.Copy(c, s.Classifiers, s.Classifiers.Length);
			Array.Copy(c, c.Length - 6, s.Kyoto, 0, 6);
			return s;
		}

		/// <summary>Makelist output (svlNNN.dat): species lines in tblSVLBySpeciesType column order.</summary>
		public static void WriteMakelistOutput(string path, IList<Stand> stands, bool spatial)
		{
			StringBuilder sb = new StringBuilder();
			sb.Append(spatial ? "0 1\n" : "0 0\n");
			foreach (Stand s in stands)
			{
				sb.AppendFormat(Num.C, "{0} {1:F3} {2} {3} {4} {5}\n", s.SPUID, s.Area, s.Polygon, s.CreationDisturbance, s.YearsSinceLastDist, s.YearsSinceLUC);
				for (int r = 0; r < 2; r++)
				{
					Biomass b = s.Bio[r];
					sb.AppendFormat(Num.C, "{0} {1} {2} {3} {4} {5} {6:F3} {7:F3} {8:F3} {9:F3} {10:F3} {11:F3} {12:F3}\n",
						r + 1, s.Age, s.YearsInState[r], s.GCID[r], s.MgmtType[r], s.MaturityType[r],
						b.Merch, b.Foliage, b.Other, b.SubMerch, b.Coarse, b.Fine, b.Total);
				}
				for (int i = 0; i < 14; i++)
				{
					sb.Append(s.Pools[i].ToString("F6", Num.C)).Append(i < 13 ? " " : "\n");
				}
				sb.Append(string.Join(" ", s.Classifiers)).Append(' ').Append(string.Join(" ", s.Kyoto)).Append("\n\n");
			}
			File.WriteAllText(path, sb.ToString(), Encoding.ASCII);
		}
	}
}
