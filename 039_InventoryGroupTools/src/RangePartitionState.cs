/*
 * Labels a range partition element as a variable, operand or operator.
 */
namespace InventoryGroupTools
{
    public enum RangePartitionState { Variable, Operand, Operator};
}
