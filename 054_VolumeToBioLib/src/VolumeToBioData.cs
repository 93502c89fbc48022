/*
 * Loads volume-to-biomass inputs from a project database through DBObject.GetDataTable: stemwood
 * conversion parameters, stump and top proportions, the spatial unit of a growth curve, species
 * forest types and the growth curve's age-volume yield. Each method reads the returned DataRows
 * through Convert. GetYield does the most work. It trims trailing zero volumes from each species
 * curve and gathers the curves into one Yield. It looks up each species' forest type through
 * GetForestTypeID. Finally it aligns the softwood and hardwood series with PadGrowthCurves, which
 * uses GetFirst to find each series' earliest age.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;

namespace VolumeToBioLib
{
    class VolumeToBioData
    {
        public static BioTotalStemwood GetBioTotalStemwood(int SPUID, int SpeciesTypeID, int RunBiomassConversionScenarioID, DBObject ProjectDBObject)
        {
            DBObject dboToUse = ProjectDBObject;
            DataTable dt = dboToUse.GetDataTable("SELECT * FROM tblBioTotalStemwood WHERE  SPUID = " + SPUID + " AND SpeciesTypeID = " + SpeciesTypeID + " AND RunBiomassConversionScenarioID = " + RunBiomassConversionScenarioID);
            DataRow dr = dt.Rows[0];

            BioTotalStemwood result = new BioTotalStemwood();
            result.A = Convert.ToDouble(dr["A"]);
            result.B =Convert.ToDouble(dr["B"]);
            result.a_nonmerch = Convert.ToDouble(dr["a_nonmerch"]);
            result.b_nonmerch = Convert.ToDouble(dr["b_nonmerch"]);
            result.k_nonmerch = Convert.ToDouble(dr["k_nonmerch"]);
            result.cap_nonmerch = Convert.ToDouble(dr["cap_nonmerch"]);
            result.a_sap = Convert.ToDouble(dr["a_sap"]);
            result.b_sap = Convert.ToDouble(dr["b_sap"]);
            result.k_sap = Convert.ToDouble(dr["k_sap"]);
            result.cap_sap = Convert.ToDouble(dr["cap_sap"]);

            result.a1 = Convert.ToDouble(dr["a1"]);
            result.a2 = Convert.ToDouble(dr["a2"]);
            result.a3 = Convert.ToDouble(dr["a3"]);
            result.b1 = Convert.ToDouble(dr["b1"]);
            result.b2 = Convert.ToDouble(dr["b2"]);
            result.b3 = Convert.ToDouble(dr["b3"]);
            result.c1 = Convert.ToDouble(dr["c1"]);
            result.c2 = Convert.ToDouble(dr["c2"]);
            result.c3 = Convert.ToDouble(dr["c3"]);
            result.min_volume = Convert.ToDouble(dr["min_volume"]);
            result.max_volume = Convert.ToDouble(dr["max_volume"]);
            result.low_stemwood_prop = Convert.ToDouble(dr["low_stemwood_prop"]);
            result.high_stemwood_prop = Convert.ToDouble(dr["high_stemwood_prop"]);
            result.low_stembark_prop = Convert.ToDouble(dr["low_stembark_prop"]);
            result.high_stembark_prop = Convert.ToDouble(dr["high_stembark_prop"]);
            result.low_branches_prop = Convert.ToDouble(dr["low_branches_prop"]);
            result.high_branches_prop = Convert.ToDouble(dr["high_branches_prop"]);
            result.low_foliage_prop = Convert.ToDouble(dr["low_foliage_prop"]);
            result.high_foliage_prop = Convert.ToDouble(dr["high_foliage_prop"]);

            return result;
        }

        public static StumpParameter GetStumpParameter(int SPUID, DBObject ProjectDBObject)
        {
            DataTable data = ProjectDBObject.GetDataTable(@"SELECT tblRunGrowthTopStumpProportion.*
                FROM tblRunGrowthTopStumpProportion
                WHERE [tblRunGrowthTopStumpProportion].[SPUID] = " + SPUID);
            // When several rows share the SPUID, the last row returned wins. An empty result makes
            // the index -1 and throws.
            DataRow DR = data.Rows[data.Rows.Count - 1];

            StumpParameter result = new StumpParameter();
            result.HardwoodStumpProportion = Convert.ToDouble(DR["HardwoodStumpProportion"]);
            result.HardwoodTopProportion = Convert.ToDouble(DR["HardwoodTopProportion"]);
            result.SoftwoodStumpProportion = Convert.ToDouble(DR["SoftwoodStumpProportion"]);
            result.SoftwoodTopProportion = Convert.ToDouble(DR["SoftwoodTopProportion"]);
            return result;
        }

        public static int GetSPUID(int GrowthCurveID, DBObject ProjectDBObject)
        {
            // Links the growth curve to inventory through the shared ClassifierSetID, then to
            // tblSPU. GROUP BY collapses duplicates, so each GCID, SPUID and DefaultSPUID
            // combination appears once.
            DataTable data = ProjectDBObject.GetDataTable(@"SELECT tblGCAssociation.GCID, tblInventory.SPUID, tblSPU.DefaultSPUID
                FROM tblSPU INNER JOIN (tblInventory INNER JOIN tblGCAssociation ON tblInventory.ClassifierSetID = tblGCAssociation.ClassifierSetID) 
                ON tblSPU.SPUID = tblInventory.SPUID
                GROUP BY tblGCAssociation.GCID, tblInventory.SPUID, tblSPU.DefaultSPUID
                HAVING tblGCAssociation.GCID = " + GrowthCurveID + " ;");

            // A growth curve with no inventory link falls back to the SPUID of the first tblSPU
            // row instead of failing.
            if (data.Rows.Count < 1)
            {
                DataTable dt = ProjectDBObject.GetDataTable("Select * FROM tblSPU");
                return Convert.ToInt32(dt.Rows[0]["SPUID"]);
            }
            return Convert.ToInt32(data.Rows[0]["SPUID"]);
        }

        public static Yield GetYield(int GrowthCurveID, DBObject ProjectDBObject)
        {
            // Returned still null when the curve has no species rows, or when no species keeps any
            // yield row.
            Yield result = null;
            Dictionary<int, List<AgeVolumePair>> Lookup = new Dictionary<int, List<AgeVolumePair>>();
            DataTable dtGCSpecies = ProjectDBObject.GetDataTable("SELECT * FROM tblGCSpecies WHERE tblGCSpecies.GCID = " + GrowthCurveID);
            string[] GCSpecies = new string[dtGCSpecies.Rows.Count];
            int index = 0;
            if (dtGCSpecies.Rows.Count == 0)
            {
                return null;
            }

            foreach (DataRow DR in dtGCSpecies.Rows)
            {
                GCSpecies[index] = Convert.ToString(DR["GCSpeciesID"]);
                index++;
            }


            // Sorting by GCSpeciesID and then Age keeps each species' rows together in age order.
            // The zero-state tracking below needs this, because it resets only when the species ID
            // changes.
            DataTable values = ProjectDBObject.GetDataTable("SELECT * FROM tblYieldLookup WHERE tblYieldLookup.GCSpeciesID in (" + string.Join(",", GCSpecies) + ") order by GCSpeciesID, Age");

            int GCSpeciesID = 0;
            YieldZeroState yzs = YieldZeroState.YoungZero;
            foreach (DataRow DR in values.Rows)
            {
                int ThisGCSpeciesID = Convert.ToInt32(DR["GCSpeciesID"]);
                if (ThisGCSpeciesID != GCSpeciesID)
                {
                    GCSpeciesID = ThisGCSpeciesID;
                    yzs = YieldZeroState.YoungZero;
                }
                int Age = Convert.ToInt32(DR["Age"]);
                double Volume = Convert.ToDouble(DR["Volume"]);

                // Each species curve moves through three phases. Leading zero volumes stay in
                // YoungZero, the first positive volume moves it to HasMerch, and the next zero
                // moves it to OldZero; a positive volume after that throws. For volumes 0, 5, 8,
                // 0, 0 at ages 0 to 40, the kept ages are 0, 10 and 20. The test below runs after
                // the switch, so it also drops the zero that triggered OldZero.
                switch (yzs)
                {
                    case YieldZeroState.YoungZero:
                        if (Volume > 0)
                        {
                            yzs = YieldZeroState.HasMerch;
                        }
                        break;
                    case YieldZeroState.HasMerch:
                        if (Volume == 0)
                        {
                            yzs = YieldZeroState.OldZero;
                        }
                        break;
                    case YieldZeroState.OldZero:
                        if (Volume > 0)
                        {
                            throw new Exception();
                        }
                        break;
                }

                if (yzs != YieldZeroState.OldZero)
                {
                    // A species list is created on its first kept row and appended to afterwards,
                    // so each list stays in ascending age order.
                    if (Lookup.ContainsKey(ThisGCSpeciesID))
                    {
                        Lookup[ThisGCSpeciesID].Add(new AgeVolumePair() { Age = Age, Volume = Volume });
                    }
                    else
                    {
                        Lookup.Add(ThisGCSpeciesID, new List<AgeVolumePair>() { new AgeVolumePair() { Age = Age, Volume = Volume } });
                    }
                }
            }

            DataTable dtAgeClass = ProjectDBObject.GetDataTable("SELECT tblAgeClass.AgeClassSize FROM tblAgeClass order by tblAgeClass.AgeClassSize desc");
            // Takes the second row of the descending AgeClassSize list. Yield receives this as the
            // interval that PadGrowthCurves later steps by.
            int Increment = Convert.ToInt32(dtAgeClass.Rows[1][0]); 

            foreach (DataRow DR in dtGCSpecies.Rows)
            {
                int GCID = Convert.ToInt32(DR["GCID"]);
                int GCSpeciesKey = Convert.ToInt32(DR["GCSpeciesID"]);
                int SpeciesTypeID = Convert.ToInt32(DR["SpeciesTypeID"]);

                if (Lookup.ContainsKey(GCSpeciesKey))
                {
                    // The Yield is built once, with the GCID of the first species that has data.
                    // Later species are added to the same object.
                    if(result == null)
                    {
                        result = new Yield(GCID, Increment);
                    }
                    // Each species makes a separate forest-type query, which throws if its species
                    // type is unknown.
                    result.AddAgeVolumePairs(Lookup[GCSpeciesKey], SpeciesTypeID, GetForestTypeID(SpeciesTypeID, ProjectDBObject));
                }
            }
            //pad growthcurves
            if (result != null)
            {
                PadGrowthCurves(result);
            }
            return result;
        }

        /// <summary>
        /// Returns the smallest key, because SortedDictionary enumerates in ascending key order. An
        /// empty collection throws, so callers check Count first.
        /// </summary>
        public static int GetFirst(SortedDictionary<int, double> Collection)
        {
            foreach (KeyValuePair<int, double> KVP in Collection)
            {
                return KVP.Key;
            }
            throw new Exception();
        }

        /// <summary>
        /// Aligns the softwood and hardwood series in place. Each non-empty series first gets zero
        /// volumes at 0, IncrementInterval, 2×IncrementInterval and so on up to its first age. Then
        /// the shorter non-empty series is extended to the longer count by repeating the previous
        /// age's volume.
        /// </summary>
        static void PadGrowthCurves(Yield yieldCurve)
        {
            int i = 0;
            //pad SW
            if (yieldCurve.SWValueData.Count > 0)
            {
                int first = GetFirst(yieldCurve.SWValueData);
                // With an interval of 10 and a first age of 30, this adds ages 0, 10 and 20, each
                // with volume 0.
                while (i < first)
                {
                    yieldCurve.SWValueData.Add(i, 0);
                    i += yieldCurve.IncrementInterval;
                }
            }

            //pad HW
            i = 0;
            if (yieldCurve.HWValueData.Count > 0)
            {
                int first = GetFirst(yieldCurve.HWValueData);
                while (i < first)
                {
                    yieldCurve.HWValueData.Add(i, 0);
                    i += yieldCurve.IncrementInterval;
                }
            }

            //pad the back if required.
            int max = Math.Max(yieldCurve.SWValueData.Count, yieldCurve.HWValueData.Count);
            // An empty series is left empty. With an interval of 10, SW at ages 0 to 40 (5
            // entries) and HW at 0 to 60 (7) give max 7. SW gains age 50 with the volume at 40,
            // then age 60 with the volume just added at 50.
            if (yieldCurve.SWValueData.Count > 0 && yieldCurve.SWValueData.Count < max)
            {
                // Ages j × IncrementInterval are visited in ascending order and only missing ones
                // are filled. The entry one interval earlier has therefore already been filled or
                // padded when it is copied.
                for (int j = 0; j < max; j++)
                {
                    if (!yieldCurve.SWValueData.ContainsKey(j * yieldCurve.IncrementInterval))
                    {
                        yieldCurve.SWValueData.Add(j * yieldCurve.IncrementInterval, yieldCurve.SWValueData[(j - 1) * yieldCurve.IncrementInterval]);
                    }
                }
            }
            if (yieldCurve.HWValueData.Count > 0 && yieldCurve.HWValueData.Count < max)
            {
                for (int j = 0; j < max; j++)
                {
                    if (!yieldCurve.HWValueData.ContainsKey(j * yieldCurve.IncrementInterval))
                    {
                        yieldCurve.HWValueData.Add(j * yieldCurve.IncrementInterval, yieldCurve.HWValueData[(j - 1) * yieldCurve.IncrementInterval]);
                    }
                }
            }
        }

        public static int GetForestTypeID(int SpeciesTypeID, DBObject ProjectDBObject)
        {
            DataTable data = ProjectDBObject.GetDataTable(@"SELECT tblSpeciesType.ForestTypeID FROM tblSpeciesType WHERE tblSpeciesType.SpeciesTypeID = " + SpeciesTypeID);
            // A species type absent from tblSpeciesType throws ArgumentException naming the ID.
            // Otherwise the first row's ForestTypeID is returned.
            if (data.Rows.Count < 1)
            {
                throw new ArgumentException("Cannot find SpeciesTypeID = " + SpeciesTypeID + " in tblSpeciesType");
            }
            return Convert.ToInt32(data.Rows[0][0]);
        }
    }
}
