// STAND-IN for the outside program CBM.exe (the model engine), which is not rebuilt: reads the run input the toolbox
// wrote (input/model.inf, input/svlNNN.ini, input/gc.inf, input/disturb.lst), grows and disturbs the stands year by year
// with plain rules, and writes the files the results loaders read (output/report.fil, and ageind.out, poolind.out,
// fluxind.out, distinds.out, nodist.fil, each line led by the run number; NIROutput.txt; seed.txt copied from the input).
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;

namespace EngineStandIn
{
	public class DisturbanceEvent
	{
		public int TimeStep, DistTypeID, SPUID;
		public double Area;
		public int[] Classifiers;
	}

	public static class CBM
	{
		const int ClassifierSlots = 10;
		const int AgeClassSize = 10;
		static readonly double[] DecayRate = { 0, 0.3, 0.3, 0.1, 0.1, 0.04, 0.01, 0.01, 0.08, 0.1, 0.08, 0.1, 0, 0 };

		public static int Main(string[] args)
		{
			RunFolders run = new RunFolders(Environment.CurrentDirectory);
			try
			{
				string[] model = ReadModel(run.FindInput("model.inf"));
				int steps = Num.I(model[2]);
				GrowthCurves curves = new GrowthCurves(run.FindInput("gc.inf"));
				List<Stand> stands = new List<Stand>();
				foreach (string svl in Directory.GetFiles(run.Input, "svl*.ini"))
				{
					stands.AddRange(StandFile.ReadRunInput(svl));
				}
				List<DisturbanceEvent> events = ReadDisturbances(run.FindInput("disturb.lst"));
				Output output = new Output(run.Output, model[0]);
				output.State(0, stands);
				for (int t = 1; t <= steps; t++)
				{
					foreach (DisturbanceEvent e in events)
					{
						if (e.TimeStep == t) Disturb(t, e, stands, output);
					}
					foreach (Stand s in stands) Grow(t, s, curves, output);
					output.State(t, stands);
				}
				output.Close();
				File.WriteAllText(Path.Combine(run.Output, "report.fil"), "Run " + model[0] + " completed\n");
				string seed = run.FindInput("seed.txt");
				if (seed != null) File.Copy(seed, Path.Combine(run.Output, "seed.txt"), true);
				Console.WriteLine("CBM stand-in: {0} stands, {1} time steps, results in {2}", stands.Count, steps, run.Output);
				return 0;
			}
			catch (Exception e)
			{
				run.Fail(e);
				return 1;
			}
		}

		/// <summary>model.inf's value lines: run number, time step size, number of time steps, ...</summary>
		static string[] ReadModel(string modelInf)
		{
			List<string> values = new List<string>();
			foreach (string line in File.ReadAllLines(modelInf))
			{
				string l = line.Trim();
				if (l.Length > 0 && !l.StartsWith("#")) values.Add(Num.Fields(l)[0]);
			}
			if (values.Count < 3) throw new InvalidDataException("model.inf holds no run length");
			return values.ToArray();
		}

		/// <summary>disturb.lst: three heading lines, then per time step a count line and its event lines: DistTypeID, SPU's
		/// type value, first and last time step, efficiency, sorting, format (1 = area), area, merchantable carbon, proportion,
		/// option, 40 eligibility values, then a pair of values per classifier (the classifier value ID, -1 = any).</summary>
		static List<DisturbanceEvent> ReadDisturbances(string disturbLst)
		{
			List<DisturbanceEvent> events = new List<DisturbanceEvent>();
			if (disturbLst == null) return events;
			string[] lines = File.ReadAllLines(disturbLst);
			for (int i = 3; i < lines.Length; i++)
			{
				string[] f = Num.Fields(lines[i]);
				if (f.Length < 10) continue;
				int[] classifiers = new int[ClassifierSlots];
				for (int c = 0; c < ClassifierSlots; c++) classifiers[c] = 51 + 2 * c < f.Length ? Num.I(f[51 + 2 * c]) : -1;
				for (int step = Num.I(f[2]); step <= Math.Max(Num.I(f[2]), Num.I(f[3])); step++)
				{
					DisturbanceEvent e = new DisturbanceEvent();
					e.TimeStep = step;
					e.SPUID = -1;
					e.DistTypeID = Num.I(f[0]);
					// Every event targets all SPUs in this stub, and the efficiency, sorting,
					// merchantable carbon, option and eligibility fields are read past but never
					// used, unlike the engine, which applies them when it chooses and limits the
					// stands an event disturbs.
					e.Area = Num.I(f[6]) == 1 ? Num.D(f[7]) : -Num.D(f[9]);
					e.Classifiers = classifiers;
					events.Add(e);
				}
			}
			return events;
		}

		/// <summary>Disturbs the oldest stands of the SPU (all SPUs for -1) whose classifier values match the event's, up to
		/// the event's area (a negative area is a proportion of the stands' area); what can't be met is not realized.</summary>
		static void Disturb(int t, DisturbanceEvent e, List<Stand> stands, Output output)
		{
			List<Stand> eligible = stands.FindAll(delegate(Stand s) { return (e.SPUID < 0 || s.SPUID == e.SPUID) && s.Age > 0 && Matches(e.Classifiers, s); });
			double remaining = e.Area;
			if (remaining < 0) remaining = -remaining * eligible.ConvertAll(delegate(Stand s) { return s.Area; }).Sum();
			// Eligible stands are always taken oldest first in this stub, whatever the event's
			// sorting value, unlike the engine, which orders them by that value.
			eligible.Sort(delegate(Stand a, Stand b) { return b.Age.CompareTo(a.Age); });
			foreach (Stand s in eligible)
			{
				if (remaining <= 1e-9) break;
				Stand hit = s.Area > remaining ? s.Part(remaining) : s;
				if (hit != s) stands.Add(hit);
				remaining -= hit.Area;
				double[] flux = new double[35];
				double product = 0;
				// Every disturbance type moves carbon by the same fixed rule in this stub: 85
				// percent of merchantable biomass is removed as product, and the rest of the
				// biomass goes to snag and litter pools. The engine instead applies the
				// disturbance matrix that belongs to the event's disturbance type.
				for (int r = 0; r < 2; r++)
				{
					Biomass b = hit.Bio[r];
					double harvested = b.Merch * 0.85;
					product += harvested;
					flux[9 + r] += harvested * hit.Area;
					flux[12] -= b.AboveGround * hit.Area;
					flux[13] -= b.BelowGround * hit.Area;
					flux[14] += (b.Total - harvested) * hit.Area;
					flux[15] += (b.Total - harvested) * hit.Area;
					hit.Pools[r == 0 ? 8 : 10] += b.Merch - harvested;
					hit.Pools[r == 0 ? 9 : 11] += b.Other + b.SubMerch;
					hit.Pools[1] += b.Foliage;
					hit.Pools[4] += b.Coarse;
					hit.Pools[2] += b.Fine;
					hit.Bio[r] = new Biomass();
				}
				hit.SumSoil();
				hit.Age = 0;
				hit.YearsSinceLastDist = 0;
				hit.CreationDisturbance = e.DistTypeID;
				output.Flux(t, e.DistTypeID, hit, flux, new double[6]);
				output.Disturbance(t, e.DistTypeID, hit, hit.Area, product * hit.Area);
			}
			if (remaining > 1e-9) output.NotRealized(t, e.DistTypeID, e.SPUID, remaining);
		}

		static bool Matches(int[] eventValues, Stand s)
		{
			for (int c = 0; c < s.Classifiers.Length && c < eventValues.Length; c++)
			{
				if (eventValues[c] != -1 && eventValues[c] != Num.I(s.Classifiers[c])) return false;
			}
			return true;
		}

		/// <summary>One year of annual processes: biomass follows the growth curve, litter falls, dead organic matter decays.</summary>
		static void Grow(int t, Stand s, GrowthCurves curves, Output output)
		{
			double[] flux = new double[35];
			double domBefore = s.DeadOrganicMatter;
			s.Age++;
			double litter = 0;
			for (int r = 0; r < 2; r++)
			{
				Biomass old = s.Bio[r];
				Biomass now = curves.Has(s.GCID[r]) ? Biomass.FromVolume(curves.Volume(s.GCID[r], r, s.Age)) : old;
				double fol = now.Foliage * 0.10, oth = now.Other * 0.04, coarse = now.Coarse * 0.02, fine = now.Fine * 0.5;
				flux[12] += (now.AboveGround - old.AboveGround) * s.Area;
				flux[13] += (now.BelowGround - old.BelowGround) * s.Area;
				flux[17] += fol * s.Area;
				flux[18] += oth * s.Area;
				flux[20] += coarse * s.Area;
				flux[21] += fine * s.Area;
				s.Pools[1] += fol;
				s.Pools[r == 0 ? 9 : 11] += oth;
				s.Pools[4] += coarse;
				s.Pools[2] += fine;
				litter += fol + oth + coarse + fine;
				s.Bio[r] = now;
				s.YearsInState[r]++;
			}
			double emitted = 0;
			// Each dead pool decays at the fixed yearly rate from DecayRate in this stub, unlike
			// the engine, whose decay rates vary with each spatial unit's mean annual temperature.
			for (int p = 1; p < 14; p++)
			{
				double loss = s.Pools[p] * DecayRate[p];
				bool slow = p == 6 || p == 7;
				double air = slow ? loss : loss * 0.8;
				s.Pools[p] -= loss;
				if (!slow) s.Pools[p == 2 || p == 4 ? 7 : 6] += loss - air;
				flux[21 + p] += air * s.Area;
				emitted += air;
			}
			s.SumSoil();
			s.YearsSinceLastDist++;
			flux[0] = emitted * s.Area;
			flux[6] = emitted * s.Area;
			flux[14] = (s.DeadOrganicMatter - domBefore) * s.Area;
			flux[15] = litter * s.Area;
			output.Flux(t, 0, s, flux, new double[6]);
		}

		/// <summary>Writes the indicator files, one record per time step, disturbance type, SPU and classifier set (age class for ageind).</summary>
		class Output
		{
			readonly StreamWriter age, pool, flux, dist, nodist, nir;
			readonly string runId;

			public Output(string dir, string runId)
			{
				this.runId = runId;
				age = Open(dir, "ageind.out"); pool = Open(dir, "poolind.out"); flux = Open(dir, "fluxind.out");
				dist = Open(dir, "distinds.out"); nodist = Open(dir, "nodist.fil"); nir = Open(dir, "NIROutput.txt");
			}

			static StreamWriter Open(string dir, string name)
			{
				StreamWriter w = new StreamWriter(Path.Combine(dir, name), false, Encoding.ASCII);
				w.NewLine = "\n";
				return w;
			}

			static string Slots(Stand s)
			{
				StringBuilder sb = new StringBuilder();
				for (int i = 0; i < ClassifierSlots; i++) sb.Append(i < s.Classifiers.Length ? s.Classifiers[i] : "-99").Append(' ');
				return sb.ToString();
			}

			const string Attributes = "0 0 0 0 0 0";

			static string Values(double[] v)
			{
				StringBuilder sb = new StringBuilder();
				for (int i = 0; i < v.Length; i++) sb.Append(' ').Append(Num.F(v[i]));
				return sb.ToString();
			}

			/// <summary>Age, pool and NIR records of the stands at the end of a time step.</summary>
			public void State(int t, List<Stand> stands)
			{
				SortedDictionary<string, double[]> ages = new SortedDictionary<string, double[]>(StringComparer.Ordinal);
				SortedDictionary<string, double[]> pools = new SortedDictionary<string, double[]>(StringComparer.Ordinal);
				SortedDictionary<int, double[]> nirs = new SortedDictionary<int, double[]>();
				foreach (Stand s in stands)
				{
					double bio = s.Bio[0].Total + s.Bio[1].Total, dom = s.DeadOrganicMatter;
					string key = string.Format("{0} {1} {2}{3}", s.SPUID, s.Age / AgeClassSize + 1, Slots(s), Attributes);
					Add(ages, key, new double[] { s.Area, bio * s.Area, dom * s.Area, (bio + dom) * s.Area });
					double[] p = new double[25];
					for (int r = 0; r < 2; r++)
					{
						Biomass b = s.Bio[r];
						double[] parts = { b.Merch, b.Foliage, b.Other, b.SubMerch, b.Coarse, b.Fine };
						for (int i = 0; i < 6; i++) p[r * 6 + i] = parts[i] * s.Area;
					}
					for (int i = 1; i < 14; i++) p[11 + i] = s.Pools[i] * s.Area;
					Add(pools, string.Format("{0} {1}{2}", s.SPUID, Slots(s), Attributes), p);
					double[] n = new double[28];
					n[0] = s.Area; n[1] = bio * s.Area; n[2] = dom * s.Area;
					Array.Copy(p, 0, n, 3, 25);
					if (!nirs.ContainsKey(s.SPUID)) nirs[s.SPUID] = new double[28];
					for (int i = 0; i < 28; i++) nirs[s.SPUID][i] += n[i];
				}
				foreach (KeyValuePair<string, double[]> a in ages) age.WriteLine("{0} {1} {2}{3}", runId, t, a.Key, Values(a.Value));
				foreach (KeyValuePair<string, double[]> p in pools) pool.WriteLine("{0} {1} {2}{3}", runId, t, p.Key, Values(p.Value));
				foreach (KeyValuePair<int, double[]> n in nirs) nir.WriteLine("{0} {1}{2}", t, n.Key, Values(n.Value));
			}

			static void Add<T>(SortedDictionary<T, double[]> d, T key, double[] v)
			{
				double[] sum;
				if (!d.TryGetValue(key, out sum)) { d[key] = v; return; }
				for (int i = 0; i < v.Length; i++) sum[i] += v[i];
			}

			public void Flux(int t, int distType, Stand s, double[] values35, double[] toAir6)
			{
				flux.WriteLine("{0} {1} {2} {3} {4}{5}{6}{7}", runId, t, distType, s.SPUID, Slots(s), Attributes, Values(values35), Values(toAir6));
			}

			public void Disturbance(int t, int distType, Stand s, double area, double product)
			{
				dist.WriteLine("{0} {1} {2} {3} {4}{5} {6} {7}", runId, t, distType, s.SPUID, Slots(s), Attributes, Num.F(area), Num.F(product));
			}

			public void NotRealized(int t, int distType, int spu, double area)
			{
				nodist.WriteLine("{0} {1} {2} {3} {4}", runId, t, distType, spu, Num.F(area));
			}

			public void Close()
			{
				age.Close(); pool.Close(); flux.Close(); dist.Close(); nodist.Close(); nir.Close();
			}
		}
	}
}
