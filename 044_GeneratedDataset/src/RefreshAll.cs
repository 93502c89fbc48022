/*
 * Groups the program's form types by the dataset they show and calls each type's static
 * DisposeFrm, so that one call resets every form tied to a given area. Each Refresh…Ds method
 * covers one area, and DoRefreshAll runs all of them and then RefreshViews. No state is kept here,
 * and the methods can be called in any order or on their own.
 */
using System.Windows.Forms;

namespace GeneratedDataset
{
	/// <summary>
	/// public class
	/// </summary>
	public class RefreshAll
	{
		/// <summary>
		/// Runs the area methods in a fixed sequence, with RefreshSimulationDs before
		/// RefreshInventoryDs. Because RefreshViews runs last, the five query forms it lists get a
		/// second DisposeFrm call during one DoRefreshAll, after the first one in
		/// RefreshDisturbanceAndTransitionDs or RefreshGrowthYieldDs.
		/// </summary>
		public static void DoRefreshAll() 
		{
			RefreshBiomassConversionDs();
			RefreshBiomassTurnoverDs();
			RefreshClimateDs();
			RefreshDisturbanceAndTransitionDs();
			RefreshDisturbanceMatrixDs();
			RefreshGrowthYieldDs();
			RefreshDomParametersDs();
			RefreshSimulationDs();
			RefreshInventoryDs();
			// Each form listed in RefreshViews has already been reached by an earlier call in this
			// method, so this step repeats those calls.
			RefreshViews();
		}

		/// <summary>
		/// A form type is only reached by DoRefreshAll if it appears in one of these area methods,
		/// so a new form for an area must be added to the matching method.
		/// </summary>
		public static void RefreshBiomassConversionDs() 
		{
			BiomassComponentForm.DisposeFrm();
			BiomassToCarbonForm.DisposeFrm();
			BioTotalStemwoodForm.DisposeFrm();
			RunBiomassConversionScenarioForm.DisposeFrm();
			// Types qualified with ArchiveIndexDataset are resolved through that name rather than
			// this namespace. Both the local form and its ArchiveIndexDataset default form are
			// called, so both are reset together.
			ArchiveIndexDataset.BiomassToCarbonDefaultForm.DisposeFrm();
			BioTotalStemwoodForestTypeDefaultForm.DisposeFrm();
			BioTotalStemwoodGenusDefaultForm.DisposeFrm();
			BioTotalStemwoodSpeciesTypeDefaultForm.DisposeFrm();
			RunGrowthTopStumpProportionForm.DisposeFrm();
		}

		public static void RefreshBiomassTurnoverDs() 
		{
			RunBiomassTurnoverScenarioForm.DisposeFrm();
			RunBiomassTurnoverScenarioLookupForm.DisposeFrm();
		}

		public static void RefreshClimateDs() 
		{
			ClimateForm.DisposeFrm();
			ArchiveIndexDataset.ClimateDefaultForm.DisposeFrm();
			ClimateEffectsForm.DisposeFrm();
			ArchiveIndexDataset.ClimateEffectsDefaultForm.DisposeFrm();
			RunClimateScenarioForm.DisposeFrm();
			RunClimateScenarioLookupForm.DisposeFrm();
			SPUGroupClimateScenarioForm.DisposeFrm();
		}

		/// <summary>
		/// Besides the editor forms, this area also calls the Qry… summary forms built on
		/// disturbance events and transitions. Four of them are listed again in RefreshViews.
		/// </summary>
		public static void RefreshDisturbanceAndTransitionDs() 
		{
			RunGrowthMultScenarioForm.DisposeFrm();
			RunGrowthMultScenarioLookupForm.DisposeFrm();
			DisturbanceGroupScenarioForm.DisposeFrm();
			RunDisturbanceScenarioForm.DisposeFrm();
			RunDisturbanceScenarioLookupForm.DisposeFrm();
			SPUGroupTRScenarioForm.DisposeFrm();
			SPUGroupTRScenarioLookupForm.DisposeFrm();
			TransitionRuleOptionsForm.DisposeFrm();
			TransitionRuleOptionsLookupForm.DisposeFrm();
			DisturbanceEventCriteriaForm.DisposeFrm();
			DisturbanceEventCriteriaLookupForm.DisposeFrm();
			DisturbanceEventCriteriaTypeForm.DisposeFrm();
			DisturbanceEventForm.DisposeFrm();
			// The Proportion and MerchC summary forms are only called here and are not part of
			// RefreshViews.
			QryDisturbanceEventsEditorSummaryProportionForm.DisposeFrm();
			QryDisturbanceEventsEditorSummaryForm.DisposeFrm();
			QryDisturbanceEventsEditorSummaryMerchCForm.DisposeFrm();
			QrySumOfAreaToDisturbByGroupForm.DisposeFrm();
			QryDisturbanceEventJoinForm.DisposeFrm();
			QryDistEventsAndTransitionsSummaryForm.DisposeFrm();
		}

		public static void RefreshDisturbanceMatrixDs() 
		{
			DMForm.DisposeFrm();
			DMAssociationForm.DisposeFrm();
			DMStructureForm.DisposeFrm();
			DMValuesLookupForm.DisposeFrm();
			RunDMScenarioForm.DisposeFrm();
			RunDMScenarioLookupForm.DisposeFrm();
			SPUGroupDMScenarioForm.DisposeFrm();
			SinkNameForm.DisposeFrm();
			SourceNameForm.DisposeFrm();
		}

		/// <summary>
		/// QryGCSpecificSPUGroupAssumptionsForm, at the end of this list, is also called by
		/// RefreshViews.
		/// </summary>
		public static void RefreshGrowthYieldDs() 
		{
			GCForm.DisposeFrm();
			GC2FactorsForm.DisposeFrm();
			GC2FactorsDefaultForm.DisposeFrm();
			GCAssociationForm.DisposeFrm();
			GCBiomassEquationsForm.DisposeFrm();
			GCFiltersForm.DisposeFrm();
			GCFilterValueLookupForm.DisposeFrm();
			GCFilterValuesForm.DisposeFrm();
			GCSpeciesForm.DisposeFrm();
			ManagementTypeForm.DisposeFrm();
			MaturityTypeForm.DisposeFrm();
			MerchantabilityForm.DisposeFrm();
			RunGrowthScenarioForm.DisposeFrm();
			RunGrowthScenarioLookupForm.DisposeFrm();
			SPUGroupGrowthScenarioForm.DisposeFrm();
			YieldLookupForm.DisposeFrm();
			QryGCSpecificSPUGroupAssumptionsForm.DisposeFrm();
		}

		public static void RefreshDomParametersDs() 
		{
			DOMParametersForm.DisposeFrm();
			ArchiveIndexDataset.DOMParametersDefaultForm.DisposeFrm();
			PeatForm.DisposeFrm();
			ArchiveIndexDataset.PeatDefaultForm.DisposeFrm();
			RunDOMTurnoverScenarioForm.DisposeFrm();
			RunDOMTurnoverScenarioLookupForm.DisposeFrm();
			SoilPoolsForm.DisposeFrm();
		}

		/// <summary>
		/// Together with the local inventory forms, this calls the ArchiveIndexDataset default
		/// forms for boundaries, species, disturbance, genus and forest types. GenusTypeDefaultForm
		/// and ForestTypeDefaultForm have no local counterpart in this list.
		/// </summary>
		public static void RefreshInventoryDs() 
		{
			AdminBoundaryForm.DisposeFrm();
			ArchiveIndexDataset.AdminBoundaryDefaultForm.DisposeFrm();
			AfforestationPreTypeForm.DisposeFrm();
			ArchiveIndexDataset.AfforestationPreTypeDefaultForm.DisposeFrm();
			AgeClassForm.DisposeFrm();
			ClassifiersForm.DisposeFrm();
			ClassifierSetsForm.DisposeFrm();
			ClassifierSetValueForm.DisposeFrm();
			ClassifierValuesForm.DisposeFrm();
			EcoBoundaryForm.DisposeFrm();
			ArchiveIndexDataset.EcoBoundaryDefaultForm.DisposeFrm();
			InventoryForm.DisposeFrm();
			MapsheetForm.DisposeFrm();
			SpeciesTypeForm.DisposeFrm();
			ArchiveIndexDataset.SpeciesTypeDefaultForm.DisposeFrm();
			SPUForm.DisposeFrm();
			ArchiveIndexDataset.SPUDefaultForm.DisposeFrm();
			SPUGroupForm.DisposeFrm();
			SPUGroupLookupForm.DisposeFrm();
			DisturbanceTypeForm.DisposeFrm();
			ArchiveIndexDataset.DisturbanceTypeDefaultForm.DisposeFrm();
			ArchiveIndexDataset.GenusTypeDefaultForm.DisposeFrm();
			ArchiveIndexDataset.ForestTypeDefaultForm.DisposeFrm();
		}

		public static void RefreshSimulationDs() 
		{
			SimulationAssumptionForm.DisposeFrm();
			RunTableForm.DisposeFrm();
			ProjectStatusForm.DisposeFrm();
			StandInitNonForestScenarioForm.DisposeFrm();
			StandInitNonForestLookupForm.DisposeFrm();
			StandInitializationForm.DisposeFrm();
			StandInitDistScenarioForm.DisposeFrm();
			StandInitHistoricGCLookupForm.DisposeFrm();
			StandInitHistoricGCScenarioForm.DisposeFrm();
			StandInitDistScenarioLookupForm.DisposeFrm();
			SVLAttributeForm.DisposeFrm();
			ArchiveIndexDataset.SVLAttributesDefaultAfforestationForm.DisposeFrm();
			SVLBySpeciesTypeForm.DisposeFrm();
			QryCountOfForestSVOsForm.DisposeFrm();
			QryCountOfNonForestSVOsForm.DisposeFrm();
		}

		/// <summary>
		/// Calls only the five query forms named here, each of which also belongs to an area
		/// method, so it resets those views without touching any other form of those areas.
		/// </summary>
		public static void RefreshViews() 
		{
			QryDistEventsAndTransitionsSummaryForm.DisposeFrm();
			QryDisturbanceEventJoinForm.DisposeFrm();
			QryDisturbanceEventsEditorSummaryForm.DisposeFrm();
			QryGCSpecificSPUGroupAssumptionsForm.DisposeFrm();
			QrySumOfAreaToDisturbByGroupForm.DisposeFrm();
		}
	}
}
