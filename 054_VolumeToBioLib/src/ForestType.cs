// The forest type of a species, as the ForestTypeID of tblSpeciesType.
namespace VolumeToBioLib
{
    public enum ForestType
    {
        Softwood = 1,
        Hardwood = 2
    }
}
