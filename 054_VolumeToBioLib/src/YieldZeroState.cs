// Where a species yield curve stands while its rows are read: before its first volume, within its volumes, or fallen back to zero.
namespace VolumeToBioLib
{
    public enum YieldZeroState
    {
        YoungZero,
        HasMerch,
        OldZero
    }
}
