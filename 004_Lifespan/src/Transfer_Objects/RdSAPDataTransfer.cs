/*
 * Carries RdSAP 2009 survey data, its calculation project and improvements together as one object.
 */
namespace Lifespan.Transfer_Objects {
	public class RdSAPDataTransfer {
		public RdSAP2009.SAP2009.RdSAP2009Data Data;
		public RdSAP2009.SAP2009Calculations.SAP2009Project Project;
		public RdSAP2009.SAP2009Calculations.SAP2009Improvements Improvements;

		public RdSAPDataTransfer() {
		}
	}
}
