// The namespace ProjectStatus.cs imports; no part holds types in it.
namespace SimulationDataset
{
}
