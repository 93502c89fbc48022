/*
 * Outcome of a simulation run: not yet started, finished without error, or failed.
 */
namespace CBMRunClient
{
    public enum SimulationStatus { NotStarted, FinishedSuccessfully, Error }
}
