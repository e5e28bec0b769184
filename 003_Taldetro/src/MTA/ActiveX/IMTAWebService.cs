#region Direct references
using System;
using System.Runtime.InteropServices;
#endregion

namespace Taldetro.MTA.ActiveX
{
	/// <summary>
	/// Summary description for WSinterface.
	/// </summary>
	[Guid("959A6835-4768-4cd5-89BE-7D408C2B86AA")]
	public interface IMTAWebService
	{
        //Returns available makes
        MakeData[] GetMakeList();
		
        //Returns available models for a given year and make
        ModelData[] GetModelList(string makeId, int year);
		
        //Returns years available for a given Make and model
        int[] GetYearList(string makeId, string modelId);
        
        // Returns a model variant list for a given combination of <Year, Make, Model>
        ModelVariant[] GetModelVariantList(string makeID, string modelID, int year);

        // Returns a vehicle description corresponding to a given NVIC
        VehicleDescription GetVehicleDescription(string NVIC);

        //Returns operations by section_group
        CrashList GetCrashList();

        // Returns operation times for a given Nvic
        OperationTime[] GetOperationTimeList(string NVIC);
        
        // Indicates whether a new Crash List is available on the document server or not
        bool IsNewCrashListAvailable(int clientCrashListVersion);

        // Returns available sundry items
        SundryItemList GetSundryItems();

        // Returns Vehicle Sundry Items corresponding to a given variant
        VehicleSundryItem[] GetVehicleSundryItems(int variantId);

        // Indicates whether a new Sundry Items List is available on the document server or not
        bool IsNewSundryItemsListAvailable(int clientSundryItemsListVersion);

        // Returns the associated global values repair, paint overhead
        double GetRepair(double inNbHours);
        /// <summary>
        /// Takes the rate as a string, unlike the other rate calls, which take a number of hours.
        /// </summary>
        double GetPaintRate(string inPaintRate);
        double GetPaintAdditional(double inNbHours);
        double GetPaintLoading(double inNbHours);

        // Returns the user registration key corresponding to the user credentials
        UserRegistrationKey GetUserRegistrationKey(CompanyRecord companyRecord);

        // Returns the transformed version of an MTA job ID
        string GetCYRODORJobID(string inCYRODORJobID, int inVariantID, ref int[] inPartArray);

        #region Registration

        /// <summary>
        /// Sets the service URL and credentials used by later calls.
        /// </summary>
        void Connect(string url, string inLogin, string inPassword);

        #endregion
    }
}
