using System;
using System.Management;
using System.Net;
using System.Web.Services.Protocols;
using Microsoft.Web.Services3;
using Microsoft.Web.Services3.Security.Tokens;
using Microsoft.Win32;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Taldetro.CYRODOR;

namespace Taldetro.CYRODOR.ActiveX
{
	[Guid("44558DD7-87AD-433F-9B1B-C478233D6C69")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces(typeof(IMTAWebServiceEvents))]
	public class CYRODORWebService : IMTAWebService
	{
		internal const string ClassId = "44558DD7-87AD-433f-9B1B-C478233D6C69";
		internal const string InterfaceId = "959A6835-4768-4cd5-89BE-7D408C2B86AA";
		internal const string EventsId = "02E3954F-5DC1-4ad9-9167-354F0E82BCA3";

		private Taldetro.CYRODOR.CYRODORWebService.CYRODOR mCYRODORWS;
		private string mComputerName;
		private string mIPaddress;
		
		private string mCYRODORRegistry = @"SOFTWARE\e-cyrodor";
		private string mCPUid = string.Empty;
		
		private string mRegisterUsername;
		private string mRegisterPwd;
		
		private string ACCESS_DENIED_USER_INACTIVE_ERROR = "310"; // 310 error means that the username / password combination provided is correct but the the account has expired

		/// <summary>
		/// Setup the connection. This method needs to get called before any other method.
		/// Please call the "Connect" method of this Class and not the 'Connect' method of
		/// the WebService itself.
		/// </summary>
		public void Connect(string url, string inLogin, string inPsw)
		{
			mCYRODORWS = new Taldetro.CYRODOR.CYRODORWebService.CYRODOR();
			mCYRODORWS.Url=url;

			// get user info from registry, if not available, we need to update it from the server, via Register method
			// Read user info from Registry
			getUserInfoFromRegistry();

			mRegisterUsername = inLogin;
			mRegisterPwd = inPsw;
		}

		private Taldetro.CYRODOR.CYRODORWebService.MachineInfo getMachineInfo()
		{
			if (mCPUid == null || mCPUid.Length <= 0)
			{
				// get machine information. ComputerName, IP address and the CPUId
				ManagementClass mc = new ManagementClass("Win32_Processor");
				ManagementObjectCollection moc = mc.GetInstances();
				foreach(ManagementObject mo in moc)   
				{   
					if (mCPUid == string.Empty) 
					{
                        mCPUid = mo.Properties["ProcessorId"].Value.ToString();
					}  
				}  
			}

			if (mComputerName == null || mComputerName.Length <= 0)
			{
				mComputerName = Dns.GetHostName();
			}

			if (mIPaddress == null || mIPaddress.Length <= 0)
			{
				mIPaddress = Dns.GetHostByName(mComputerName).AddressList[0].ToString();
			}

			Taldetro.CYRODOR.CYRODORWebService.MachineInfo machineInfo = new Taldetro.CYRODOR.CYRODORWebService.MachineInfo();
			machineInfo.cpuId = mCPUid;
			machineInfo.ipAddress = mIPaddress;
			machineInfo.machineName = mComputerName;

			return machineInfo;
		}

		private void getUserInfoFromRegistry()
		{
			// Clear old keys
			mCYRODORWS.RequestSoapContext.Security.Tokens.Clear();

			RegistryKey localKey;
			localKey = Registry.LocalMachine;
			localKey = localKey.OpenSubKey(mCYRODORRegistry);
			if (localKey != null)
			{
				// get username and password
				object objUserName = localKey.GetValue("Username");
				object objPassword = localKey.GetValue("Password");

				if (objUserName != null && objPassword != null)
				{
					string userName = objUserName.ToString();
					string pwd = objPassword.ToString();

					// Verify if the userName is not empty string
					if(userName.Length > 0)
					{
						// Instantiate the UserName token and add it to the SOAP context
						UsernameToken userToken = new UsernameToken(userName, pwd,PasswordOption.SendPlainText);
						mCYRODORWS.RequestSoapContext.Security.Tokens.Add(userToken);

						// Call ValidateCYRODORAccess as soon as username/password token has been updated
						ValidateCYRODORAccess();
					}
				}
			}
		}

		/// <summary>
		/// Get a make list from the server
		/// </summary>
		public MakeData[] GetMakeList()
		{
			try
			{
				Taldetro.CYRODOR.CYRODORWebService.MakeData[] listMake = mCYRODORWS.GetMakeList();
                MakeData[] result = null;

				if (listMake != null)
				{
					result = new MakeData[listMake.Length];
					int i=0;
					foreach (Taldetro.CYRODOR.CYRODORWebService.MakeData make in listMake)
					{
						result[i] = new MakeData(make.makeID,make.makeName);
						i++;
					}
				}

				return result;
			}
				catch(SoapException Ex)
			{
				// If it is a permanent error we automatically try validating the user
				if (Ex.Code.Name==ACCESS_DENIED_USER_INACTIVE_ERROR)
				{
					ValidateCYRODORAccess();
				}
				// Rethrow the exception anyways, to let the client application hitting the ErrorHandler
				throw Ex;
			}
		}

		/// <summary>
		/// Get a model list from the server
		/// </summary>
		public ModelData[] GetModelList(string makeId, int year)
		{
			try
			{
				Taldetro.CYRODOR.CYRODORWebService.ModelData[] listModel = mCYRODORWS.GetModelList(makeId, year);
                ModelData[] result = null;

				if (listModel != null)
				{
					result = new ModelData[listModel.Length];
					int i=0;
					foreach (Taldetro.CYRODOR.CYRODORWebService.ModelData model in listModel)
					{
						result[i] = new ModelData(model.modelID, model.modelName);
						i++;
					}
				}

				return result;
			}
				catch(SoapException Ex)
			{
				// If it is a permanent error we automatically try validating the user
				if (Ex.Code.Name==ACCESS_DENIED_USER_INACTIVE_ERROR)
				{
					ValidateCYRODORAccess();
				}
				// Rethrow the exception anyways, to let the client application hitting the ErrorHandler
				throw Ex;
			}
		}

		public int[] GetYearList(string makeId, string modelId)
		{
			try
			{
				return mCYRODORWS.GetYearList(makeId, modelId);
			}
			catch(SoapException Ex)
			{
				// If it is a permanent error we automatically try validating the user
				if (Ex.Code.Name==ACCESS_DENIED_USER_INACTIVE_ERROR)
				{
					ValidateCYRODORAccess();
				}
				// Rethrow the exception anyways, to let the client application hitting the ErrorHandler
				throw Ex;
			}
		}

		public ModelVariant[] GetModelVariantList(string makeID, string modelID, int year)
		{
			try
			{
                Taldetro.CYRODOR.CYRODORWebService.ModelVariant[] listModelVariant = mCYRODORWS.GetModelVariantList(makeID, modelID, year);
                ModelVariant[] result = null;

				if (listModelVariant != null)
				{
					result = new ModelVariant[listModelVariant.Length];
					int i=0;
					foreach (Taldetro.CYRODOR.CYRODORWebService.ModelVariant modelVariant in listModelVariant)
					{
						result[i] = new ModelVariant(modelVariant);
						i++;
					}
				}

				return result;
			}
			catch(SoapException Ex)
			{
				// If it is a permanent error we automatically try validating the user
				if (Ex.Code.Name==ACCESS_DENIED_USER_INACTIVE_ERROR)
				{
					ValidateCYRODORAccess();
				}
				// Rethrow the exception anyways, to let the client application hitting the ErrorHandler
				throw Ex;
			}
		}

		/// <summary>
		/// Get a VehicleDescription from the server based on the TaldetroVariantID
		/// </summary>
		public VehicleDescription GetVehicleDescription(string NVIC)
		{
			try
			{
                VehicleDescription result = null;
                Taldetro.CYRODOR.CYRODORWebService.VehicleDescription listVehicleDescription = mCYRODORWS.GetVehicleDescription(NVIC);

				if (listVehicleDescription != null)
				{
					result = new VehicleDescription(listVehicleDescription);
				}

				return result;
			}
			catch(SoapException Ex)
			{
				// If it is a permanent error we automatically try validating the user
				if (Ex.Code.Name==ACCESS_DENIED_USER_INACTIVE_ERROR)
				{
					ValidateCYRODORAccess();
				}
				// Rethrow the exception anyways, to let the client application hitting the ErrorHandler
				throw Ex;
			}
		}

		/// <summary>
		/// Get a crashlist from the server
		/// </summary>
		public CrashList GetCrashList()
		{
			try
			{
				Taldetro.CYRODOR.CYRODORWebService.CrashList crashList = mCYRODORWS.GetCrashList();
                CrashList result = null;

				if (crashList != null)
				{
					result = new CrashList(crashList);
				}

				return result;
			}
			catch(SoapException Ex)
			{
				// If it is a permanent error we automatically try validating the user
				if (Ex.Code.Name==ACCESS_DENIED_USER_INACTIVE_ERROR)
				{
					ValidateCYRODORAccess();
				}
				// Rethrow the exception anyways, to let the client application hitting the ErrorHandler
				throw Ex;
			}
		}

		/// <summary>
		/// Get Operation Times (RR and REF) for a specific vehicle
		/// </summary>
		public OperationTime[] GetOperationTimeList(string NVIC)
		{
			try
			{
                Taldetro.CYRODOR.CYRODORWebService.OperationTime[] listOperationTime = mCYRODORWS.GetOperationTimeList(NVIC);
                OperationTime[] result = null;

				if (listOperationTime != null)
				{
					result = new OperationTime[listOperationTime.Length];
					int i=0;
					foreach (Taldetro.CYRODOR.CYRODORWebService.OperationTime operationTime in listOperationTime)
					{
						result[i] = new OperationTime(operationTime);
						i++;
					}
				}

				return result;
			}
			catch(SoapException Ex)
			{
				// If it is a permanent error we automatically try validating the user
				if (Ex.Code.Name==ACCESS_DENIED_USER_INACTIVE_ERROR)
				{
					ValidateCYRODORAccess();
				}
				// Rethrow the exception anyways, to let the client application hitting the ErrorHandler
				throw Ex;
			}
		}

        /// <summary>
        /// Check if a new crash list is available on the server
        /// </summary>
        public bool IsNewCrashListAvailable(int clientCrashListVersion)
        {
            try
            {
                return mCYRODORWS.IsNewCrashListAvailable(clientCrashListVersion);
            }
            catch (SoapException Ex)
            {
                // If it is a permanent error we automatically try validating the user
                if (Ex.Code.Name == ACCESS_DENIED_USER_INACTIVE_ERROR)
                {
                    ValidateCYRODORAccess();
                }
                // Rethrow the exception anyways, to let the client application hitting the ErrorHandler
                throw Ex;
            }
        }

        /// <summary>
        /// Get sundry items list from server
        /// </summary>
        public SundryItemList GetSundryItems()
        {
            try
            {
                Taldetro.CYRODOR.CYRODORWebService.SundryItemList listSundry = mCYRODORWS.GetSundryItems();
                return new SundryItemList(listSundry);
            }
            catch(SoapException Ex)
            {
                // If it is a permanent error we automatically try validating the user
                if (Ex.Code.Name==ACCESS_DENIED_USER_INACTIVE_ERROR)
                {
                    ValidateCYRODORAccess();
                }
                // Rethrow the exception anyways, to let the client application hitting the ErrorHandler
                throw Ex;
            }
        }

        /// <summary>
        /// Get vehicles sundry items list from server
        /// </summary>
        public VehicleSundryItem[] GetVehicleSundryItems(int variantId)
        {
            try
            {
                Taldetro.CYRODOR.CYRODORWebService.VehicleSundryItem[] listVehicleSundry = mCYRODORWS.GetVehicleSundryItems(variantId);
                VehicleSundryItem[] result = null;

                if (listVehicleSundry != null)
                {
                    result = new VehicleSundryItem[listVehicleSundry.Length];
                    int i=0;
                    foreach (Taldetro.CYRODOR.CYRODORWebService.VehicleSundryItem item in listVehicleSundry)
                    {
                        result[i] = new VehicleSundryItem(item);
                        i++;
                    }
                }

                return result;
            }
            catch(SoapException Ex)
            {
                // If it is a permanent error we automatically try validating the user
                if (Ex.Code.Name==ACCESS_DENIED_USER_INACTIVE_ERROR)
                {
                    ValidateCYRODORAccess();
                }
                // Rethrow the exception anyways, to let the client application hitting the ErrorHandler
                throw Ex;
            }
        }

        /// <summary>
        /// Checks if the new sundry items list is available on the server
        /// </summary>
        public bool IsNewSundryItemsListAvailable(int clientSundryItemsListVersion)
        {
            try
            {
                return mCYRODORWS.IsNewSundryItemsListAvailable(clientSundryItemsListVersion);
            }
            catch(SoapException Ex)
            {
                // If it is a permanent error we automatically try validating the user
                if (Ex.Code.Name==ACCESS_DENIED_USER_INACTIVE_ERROR)
                {
                    ValidateCYRODORAccess();
                }
                // Rethrow the exception anyways, to let the client application hitting the ErrorHandler
                throw Ex;
            }
        }

        /// <summary>
        /// Get the repair rate from the server
        /// </summary>
        public double GetRepair(double inNbHours)
        {
            try
            {
                return mCYRODORWS.GetRepair(inNbHours);
            }
            catch(SoapException Ex)
            {
                // If it is a permanent error we automatically try validating the user
                if (Ex.Code.Name==ACCESS_DENIED_USER_INACTIVE_ERROR)
                {
                    ValidateCYRODORAccess();
                }
                // Rethrow the exception anyways, to let the client application hitting the ErrorHandler
                throw Ex;
            }
        }

        /// <summary>
        /// Get the paint rate
        /// </summary>
        public double GetPaintRate(string inPaintCode)
        {
            try
            {
                return mCYRODORWS.GetPaintRate(inPaintCode);
            }
            catch(SoapException Ex)
            {
                // If it is a permanent error we automatically try validating the user
                if (Ex.Code.Name==ACCESS_DENIED_USER_INACTIVE_ERROR)
                {
                    ValidateCYRODORAccess();
                }
                // Rethrow the exception anyways, to let the client application hitting the ErrorHandler
                throw Ex;
            }
        }

        /// <summary>
        /// Get the paint loading sundry items from the server
        /// </summary>
        public double GetPaintLoading(double inNbHours)
        {
            try
            {
                return mCYRODORWS.GetPaintLoading(inNbHours);
            }
            catch(SoapException Ex)
            {
                // If it is a permanent error we automatically try validating the user
                if (Ex.Code.Name==ACCESS_DENIED_USER_INACTIVE_ERROR)
                {
                    ValidateCYRODORAccess();
                }
                // Rethrow the exception anyways, to let the client application hitting the ErrorHandler
                throw Ex;
            }
        }

        /// <summary>
        /// Get the paint additional sundry items from the server
        /// </summary>
        public double GetPaintAdditional(double inNbHours)
        {
            try
            {
                return mCYRODORWS.GetPaintAdditional(inNbHours);
            }
            catch(SoapException Ex)
            {
                // If it is a permanent error we automatically try validating the user
                if (Ex.Code.Name==ACCESS_DENIED_USER_INACTIVE_ERROR)
                {
                    ValidateCYRODORAccess();
                }
                // Rethrow the exception anyways, to let the client application hitting the ErrorHandler
                throw Ex;
            }
        }

        /// <summary>
        /// Get the registration key
        /// </summary>
        /// <param name="companyRecord"></param>
		public UserRegistrationKey GetUserRegistrationKey(CompanyRecord companyRecord)
		{
            UserRegistrationKey keyVal = new UserRegistrationKey();
			// clear the old username/password token info as this is no longer applicable
			mCYRODORWS.RequestSoapContext.Security.Tokens.Clear();
			UsernameToken userToken = new UsernameToken(mRegisterUsername, mRegisterPwd, PasswordOption.SendPlainText);
			mCYRODORWS.RequestSoapContext.Security.Tokens.Add(userToken);

			// Fill in the company record data
			Taldetro.CYRODOR.CYRODORWebService.CompanyRecord companyReq = new Taldetro.CYRODOR.CYRODORWebService.CompanyRecord();
			companyReq.businessName = companyRecord.BusinessName;
			companyReq.address1 = companyRecord.Address1;
			companyReq.address2 = companyRecord.Address2;
			companyReq.suburb = companyRecord.Suburb;
			companyReq.city = companyRecord.City;
			companyReq.eMail = companyRecord.EMail;
			companyReq.postalCode = companyRecord.PostalCode;
			companyReq.eMail = companyRecord.EMail;
			companyReq.phone1 = companyRecord.Phone1;
			companyReq.phone2 = companyRecord.Phone2;
			companyReq.contactName = companyRecord.ContactName;
			companyReq.state = companyRecord.State ;
           
            // Get the machine information
			Taldetro.CYRODOR.CYRODORWebService.MachineInfo machineInfo = getMachineInfo();

			// Perform the actual registration action against the server
			Taldetro.CYRODOR.CYRODORWebService.UserRegistrationKey userRegKey = mCYRODORWS.registerUser(companyReq, machineInfo);
			// Hand back the login and password that the registration issued
			keyVal.Login = userRegKey.login;
			keyVal.Password = userRegKey.password;

			RegistryKey localKey;
			localKey = Registry.LocalMachine;
			localKey = localKey.CreateSubKey(mCYRODORRegistry);

			if (localKey != null)
			{
				// store username and password into the registry
				localKey.SetValue("Username", userRegKey.login);
				localKey.SetValue("Password", userRegKey.password);
			}

			// and force flush
			Registry.LocalMachine.Flush();

            return keyVal;
        }

        /// <summary>
        /// Get the CYRODORJobID
        /// </summary>
        public string GetCYRODORJobID(string inCYRODORJobID, int inVariantID, ref int[] inPartArray)
        {
            try
            {
                return mCYRODORWS.GetCYRODORJobID(inCYRODORJobID, inVariantID, inPartArray);
            }
            catch(SoapException Ex)
            {
                // If it is a permanent error we automatically try validating the user
                if (Ex.Code.Name==ACCESS_DENIED_USER_INACTIVE_ERROR)
                {
                    ValidateCYRODORAccess();
                }
                // Rethrow the exception anyways, to let the client application hitting the ErrorHandler
                throw Ex;
            }
        }

        /// <summary>
        /// Validate if the user has access rights
        /// </summary>
        private bool ValidateCYRODORAccess()
        {
            Taldetro.CYRODOR.CYRODORWebService.MachineInfo machineInfo = getMachineInfo();

            Taldetro.CYRODOR.CYRODORWebService.ValidateAccessResult result = new Taldetro.CYRODOR.CYRODORWebService.ValidateAccessResult();

            // Validate the username/password and machine rights against the server
            result = mCYRODORWS.validateAccess(machineInfo);

            // if there is a message, it should be displayed
            if (result.serverMessage != null)
            {
                if (result.serverMessage.message != null)
                {
                    if (result.serverMessage.message.Length > 0)
                    {
                        // display server message
                        NotificationDialog notification = new NotificationDialog();
                        notification.msgText=result.serverMessage.message;

                        if (result.serverMessage.linkDisplay != null)
                        {
                            notification.linkDisplay=result.serverMessage.linkDisplay;
                        }

                        if (result.serverMessage.linkURL != null)
                        {
                            notification.linkUrl= result.serverMessage.linkURL;
                        }
                        notification.ShowDialog();
                    }
                }
            }

            // Check if user/machine has granted access rights
            if (result.accessGranted == true)
            {
                return true;
            }
            else
            {
                return false;
            }
        }

    }
}
