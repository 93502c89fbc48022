using System;
using System.Diagnostics;
using System.Reflection;

namespace ArchiveIndexDataset
{
	///	<summary>Instatiates the Controller relevant to the Id passed as a parameter.</summary>
	///	<remarks>Extending this class, the Controller base class, and inversion of control will hide the concrete creation.</remarks>
	public class ControllerFactory
	{
		///	<summary>Identifies concrete derivitives of the form base case</summary>
		public enum Id {SimulationJoin, CbmRunJoin, StandInitJoin, Simulation, CbmRun, StandInit, Client, Status, InputDb};
		
		///	<summary>Instantiates the Controller relevant to the Id passed as a parameter.</summary>
		///	<returns>Returns the object pointed to by the Controller reference.</returns>
		///	<remarks>The default case for unrecognized parameters is: return null, and report an error.</remarks>
		public virtual Controller Create(ControllerFactory.Id id)
		{
			// Each controller is built with a new form of its own, so callers cache the result
			// rather than call Create repeatedly.
			switch(id)
			{
				case Id.CbmRunJoin: return new CbmRunJoinController(new CbmRunJoinForm());
				case Id.StandInitJoin: return new StandInitJoinController(new StandInitJoinForm());
				case Id.SimulationJoin: return new SimulationJoinController(new SimulationJoinForm());
				case Id.CbmRun: return new CbmRunController(new CBMRunForm());
				case Id.StandInit: return new StandInitController(new StandInitializationForm());
				case Id.Simulation: return new SimulationController(new SimulationForm());
				case Id.Client: return new ClientController(new ClientForm());
				case Id.Status: return new StatusController(new StatusForm());
				case Id.InputDb: return new InputDbController(new InputDBForm());
				default:
				{
					// Frame 1 is the method that called Create, named in the trace to show where
					// the unknown Id came from.
					StackFrame stackFrame = new StackFrame(1); // Parameter 1: one frame up stack, ==> The Caller
					string callingMethodName = stackFrame.GetMethod().Name;
					Trace.WriteLine(String.Format("Sorry, the {0:G} {1:G} doesn't know how to do that", Assembly.GetExecutingAssembly().FullName, callingMethodName));
					// Callers receive null for any Id without a case here, so a new Id value needs
					// a case added as well.
					return null; // because we couldn't create the object.
				} // end default:
			} // end switch
		}
	} // end class def ControllerFactory
} // end namespace def
