namespace Taldetro.CYRODOR.CYRODORWebService {
    using System.Diagnostics;
    using System.Web.Services;
    using System.ComponentModel;
    using System.Web.Services.Protocols;
    using System;
    using System.Xml.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ComVisible(false)]
    [System.Web.Services.WebServiceBindingAttribute(Name="MTASoapBinding", Namespace="http://www.quotesvc.example/WebServices")]
    public class CYRODOR : Microsoft.Web.Services3.WebServicesClientProtocol {
        
        private System.Threading.SendOrPostCallback GetSundryItemsOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetModelVariantListOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetVehicleDescriptionOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetCrashListOperationCompleted;
        
        private System.Threading.SendOrPostCallback IsNewSundryItemsListAvailableOperationCompleted;
        
        private System.Threading.SendOrPostCallback validateAccessOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetVFModelListOperationCompleted;
        
        private System.Threading.SendOrPostCallback IsNewCrashListAvailableOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetOperationTimeListOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetVehicleSundryItemsOperationCompleted;

        private System.Threading.SendOrPostCallback GetPaintAdditionalOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetPaintLoadingOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetPaintRateOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetModelListOperationCompleted;
        
        private System.Threading.SendOrPostCallback registerUserOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetMakeListOperationCompleted;
        
        private System.Threading.SendOrPostCallback getUserRegistrationKeyOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetCYRODORJobIDOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetRepairOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetYearListOperationCompleted;

        private bool useDefaultCredentialsSetExplicitly;
        
        public CYRODOR() {
            this.Url = "http://mtaserver.example:80/WebServices/MTA";
            if ((this.IsLocalFileSystemWebService(this.Url) == true)) {
                this.UseDefaultCredentials = true;
                this.useDefaultCredentialsSetExplicitly = false;
            }
            else {
                this.useDefaultCredentialsSetExplicitly = true;
            }
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public new string Url {
            get {
                return base.Url;
            }
            set {
                if ((((this.IsLocalFileSystemWebService(base.Url) == true) 
                            && (this.useDefaultCredentialsSetExplicitly == false)) 
                            && (this.IsLocalFileSystemWebService(value) == false))) {
                    base.UseDefaultCredentials = false;
                }
                base.Url = value;
            }
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public new bool UseDefaultCredentials {
            get {
                return base.UseDefaultCredentials;
            }
            set {
                base.UseDefaultCredentials = value;
                this.useDefaultCredentialsSetExplicitly = true;
            }
        }
        
        public event GetSundryItemsCompletedEventHandler GetSundryItemsCompleted;
        
        public event GetModelVariantListCompletedEventHandler GetModelVariantListCompleted;
        
        public event GetVehicleDescriptionCompletedEventHandler GetVehicleDescriptionCompleted;
        
        public event GetCrashListCompletedEventHandler GetCrashListCompleted;
        
        public event IsNewSundryItemsListAvailableCompletedEventHandler IsNewSundryItemsListAvailableCompleted;
        
        public event validateAccessCompletedEventHandler validateAccessCompleted;
        
        public event GetVFModelListCompletedEventHandler GetVFModelListCompleted;
        
        public event IsNewCrashListAvailableCompletedEventHandler IsNewCrashListAvailableCompleted;
        
        public event GetOperationTimeListCompletedEventHandler GetOperationTimeListCompleted;
        
        public event GetVehicleSundryItemsCompletedEventHandler GetVehicleSundryItemsCompleted;
        
        public event GetPaintAdditionalCompletedEventHandler GetPaintAdditionalCompleted;
        
        public event GetPaintLoadingCompletedEventHandler GetPaintLoadingCompleted;
        
        public event GetPaintRateCompletedEventHandler GetPaintRateCompleted;
        
        public event GetModelListCompletedEventHandler GetModelListCompleted;
        
        public event registerUserCompletedEventHandler registerUserCompleted;
        
        public event GetMakeListCompletedEventHandler GetMakeListCompleted;
        
        public event getUserRegistrationKeyCompletedEventHandler getUserRegistrationKeyCompleted;
        
        public event GetCYRODORJobIDCompletedEventHandler GetCYRODORJobIDCompleted;
        
        public event GetRepairCompletedEventHandler GetRepairCompleted;
        
        public event GetYearListCompletedEventHandler GetYearListCompleted;
        
        [System.Runtime.InteropServices.ComVisible(false)]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace="http://www.quotesvc.example/WebServices", ResponseNamespace="http://www.quotesvc.example/WebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public SundryItemList GetSundryItems() {
            object[] results = this.Invoke("GetSundryItems", new object[0]);
            return ((SundryItemList)(results[0]));
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void GetSundryItemsAsync() {
            this.GetSundryItemsAsync(null);
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void GetSundryItemsAsync(object userState) {
            if ((this.GetSundryItemsOperationCompleted == null)) {
                this.GetSundryItemsOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetSundryItemsOperationCompleted);
            }
            this.InvokeAsync("GetSundryItems", new object[0], this.GetSundryItemsOperationCompleted, userState);
        }
        
        private void OnGetSundryItemsOperationCompleted(object arg) {
            if ((this.GetSundryItemsCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetSundryItemsCompleted(this, new GetSundryItemsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace="http://www.quotesvc.example/WebServices", ResponseNamespace="http://www.quotesvc.example/WebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [System.Runtime.InteropServices.ComVisible(false)]
        [return: System.Xml.Serialization.XmlArrayAttribute("return")]
        public ModelVariant[] GetModelVariantList(string makeID, string modelID, int year) {
            object[] results = this.Invoke("GetModelVariantList", new object[] {
                        makeID,
                        modelID,
                        year});
            return ((ModelVariant[])(results[0]));
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void GetModelVariantListAsync(string makeID, string modelID, int year) {
            this.GetModelVariantListAsync(makeID, modelID, year, null);
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void GetModelVariantListAsync(string makeID, string modelID, int year, object userState) {
            if ((this.GetModelVariantListOperationCompleted == null)) {
                this.GetModelVariantListOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetModelVariantListOperationCompleted);
            }
            this.InvokeAsync("GetModelVariantList", new object[] {
                        makeID,
                        modelID,
                        year}, this.GetModelVariantListOperationCompleted, userState);
        }
        
        private void OnGetModelVariantListOperationCompleted(object arg) {
            if ((this.GetModelVariantListCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetModelVariantListCompleted(this, new GetModelVariantListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace="http://www.quotesvc.example/WebServices", ResponseNamespace="http://www.quotesvc.example/WebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [System.Runtime.InteropServices.ComVisible(false)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public VehicleDescription GetVehicleDescription(string NVIC) {
            object[] results = this.Invoke("GetVehicleDescription", new object[] {
                        NVIC});
            return ((VehicleDescription)(results[0]));
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void GetVehicleDescriptionAsync(string NVIC) {
            this.GetVehicleDescriptionAsync(NVIC, null);
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void GetVehicleDescriptionAsync(string NVIC, object userState) {
            if ((this.GetVehicleDescriptionOperationCompleted == null)) {
                this.GetVehicleDescriptionOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetVehicleDescriptionOperationCompleted);
            }
            this.InvokeAsync("GetVehicleDescription", new object[] {
                        NVIC}, this.GetVehicleDescriptionOperationCompleted, userState);
        }
        
        private void OnGetVehicleDescriptionOperationCompleted(object arg) {
            if ((this.GetVehicleDescriptionCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetVehicleDescriptionCompleted(this, new GetVehicleDescriptionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace="http://www.quotesvc.example/WebServices", ResponseNamespace="http://www.quotesvc.example/WebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public CrashList GetCrashList() {
            object[] results = this.Invoke("GetCrashList", new object[0]);
            return ((CrashList)(results[0]));
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void GetCrashListAsync() {
            this.GetCrashListAsync(null);
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void GetCrashListAsync(object userState) {
            if ((this.GetCrashListOperationCompleted == null)) {
                this.GetCrashListOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetCrashListOperationCompleted);
            }
            this.InvokeAsync("GetCrashList", new object[0], this.GetCrashListOperationCompleted, userState);
        }
        
        private void OnGetCrashListOperationCompleted(object arg) {
            if ((this.GetCrashListCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetCrashListCompleted(this, new GetCrashListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace="http://www.quotesvc.example/WebServices", ResponseNamespace="http://www.quotesvc.example/WebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [System.Runtime.InteropServices.ComVisible(false)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public bool IsNewSundryItemsListAvailable(int clientSundryItemsListVersion) {
            object[] results = this.Invoke("IsNewSundryItemsListAvailable", new object[] {
                        clientSundryItemsListVersion});
            return ((bool)(results[0]));
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void IsNewSundryItemsListAvailableAsync(int clientSundryItemsListVersion) {
            this.IsNewSundryItemsListAvailableAsync(clientSundryItemsListVersion, null);
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void IsNewSundryItemsListAvailableAsync(int clientSundryItemsListVersion, object userState) {
            if ((this.IsNewSundryItemsListAvailableOperationCompleted == null)) {
                this.IsNewSundryItemsListAvailableOperationCompleted = new System.Threading.SendOrPostCallback(this.OnIsNewSundryItemsListAvailableOperationCompleted);
            }
            this.InvokeAsync("IsNewSundryItemsListAvailable", new object[] {
                        clientSundryItemsListVersion}, this.IsNewSundryItemsListAvailableOperationCompleted, userState);
        }
        
        private void OnIsNewSundryItemsListAvailableOperationCompleted(object arg) {
            if ((this.IsNewSundryItemsListAvailableCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.IsNewSundryItemsListAvailableCompleted(this, new IsNewSundryItemsListAvailableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace="http://www.quotesvc.example/WebServices", ResponseNamespace="http://www.quotesvc.example/WebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public ValidateAccessResult validateAccess(MachineInfo machineInfo) {
            object[] results = this.Invoke("validateAccess", new object[] {
                        machineInfo});
            return ((ValidateAccessResult)(results[0]));
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void validateAccessAsync(MachineInfo machineInfo) {
            this.validateAccessAsync(machineInfo, null);
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void validateAccessAsync(MachineInfo machineInfo, object userState) {
            if ((this.validateAccessOperationCompleted == null)) {
                this.validateAccessOperationCompleted = new System.Threading.SendOrPostCallback(this.OnvalidateAccessOperationCompleted);
            }
            this.InvokeAsync("validateAccess", new object[] {
                        machineInfo}, this.validateAccessOperationCompleted, userState);
        }
        
        private void OnvalidateAccessOperationCompleted(object arg) {
            if ((this.validateAccessCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.validateAccessCompleted(this, new validateAccessCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace="http://www.quotesvc.example/WebServices", ResponseNamespace="http://www.quotesvc.example/WebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [System.Runtime.InteropServices.ComVisible(false)]
        [return: System.Xml.Serialization.XmlArrayAttribute("return")]
        public VehicleDescription[] GetVFModelList(string vehicleFileName) {
            object[] results = this.Invoke("GetVFModelList", new object[] {
                        vehicleFileName});
            return ((VehicleDescription[])(results[0]));
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void GetVFModelListAsync(string vehicleFileName) {
            this.GetVFModelListAsync(vehicleFileName, null);
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void GetVFModelListAsync(string vehicleFileName, object userState) {
            if ((this.GetVFModelListOperationCompleted == null)) {
                this.GetVFModelListOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetVFModelListOperationCompleted);
            }
            this.InvokeAsync("GetVFModelList", new object[] {
                        vehicleFileName}, this.GetVFModelListOperationCompleted, userState);
        }
        
        private void OnGetVFModelListOperationCompleted(object arg) {
            if ((this.GetVFModelListCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetVFModelListCompleted(this, new GetVFModelListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace="http://www.quotesvc.example/WebServices", ResponseNamespace="http://www.quotesvc.example/WebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [System.Runtime.InteropServices.ComVisible(false)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public bool IsNewCrashListAvailable(int clientCrashListVersion) {
            object[] results = this.Invoke("IsNewCrashListAvailable", new object[] {
                        clientCrashListVersion});
            return ((bool)(results[0]));
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void IsNewCrashListAvailableAsync(int clientCrashListVersion) {
            this.IsNewCrashListAvailableAsync(clientCrashListVersion, null);
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void IsNewCrashListAvailableAsync(int clientCrashListVersion, object userState) {
            if ((this.IsNewCrashListAvailableOperationCompleted == null)) {
                this.IsNewCrashListAvailableOperationCompleted = new System.Threading.SendOrPostCallback(this.OnIsNewCrashListAvailableOperationCompleted);
            }
            this.InvokeAsync("IsNewCrashListAvailable", new object[] {
                        clientCrashListVersion}, this.IsNewCrashListAvailableOperationCompleted, userState);
        }
        
        private void OnIsNewCrashListAvailableOperationCompleted(object arg) {
            if ((this.IsNewCrashListAvailableCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.IsNewCrashListAvailableCompleted(this, new IsNewCrashListAvailableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace="http://www.quotesvc.example/WebServices", ResponseNamespace="http://www.quotesvc.example/WebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("return")]
        public OperationTime[] GetOperationTimeList(string NVIC) {
            object[] results = this.Invoke("GetOperationTimeList", new object[] {
                        NVIC});
            return ((OperationTime[])(results[0]));
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void GetOperationTimeListAsync(string NVIC) {
            this.GetOperationTimeListAsync(NVIC, null);
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void GetOperationTimeListAsync(string NVIC, object userState) {
            if ((this.GetOperationTimeListOperationCompleted == null)) {
                this.GetOperationTimeListOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetOperationTimeListOperationCompleted);
            }
            this.InvokeAsync("GetOperationTimeList", new object[] {
                        NVIC}, this.GetOperationTimeListOperationCompleted, userState);
        }
        
        private void OnGetOperationTimeListOperationCompleted(object arg) {
            if ((this.GetOperationTimeListCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetOperationTimeListCompleted(this, new GetOperationTimeListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }

        [System.Runtime.InteropServices.ComVisible(false)]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace="http://www.quotesvc.example/WebServices", ResponseNamespace="http://www.quotesvc.example/WebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("return")]
        public VehicleSundryItem[] GetVehicleSundryItems(int variantId) {
            object[] results = this.Invoke("GetVehicleSundryItems", new object[] {
                        variantId});
            return ((VehicleSundryItem[])(results[0]));
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void GetVehicleSundryItemsAsync(int variantId) {
            this.GetVehicleSundryItemsAsync(variantId, null);
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void GetVehicleSundryItemsAsync(int variantId, object userState) {
            if ((this.GetVehicleSundryItemsOperationCompleted == null)) {
                this.GetVehicleSundryItemsOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetVehicleSundryItemsOperationCompleted);
            }
            this.InvokeAsync("GetVehicleSundryItems", new object[] {
                        variantId}, this.GetVehicleSundryItemsOperationCompleted, userState);
        }
        
        private void OnGetVehicleSundryItemsOperationCompleted(object arg) {
            if ((this.GetVehicleSundryItemsCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetVehicleSundryItemsCompleted(this, new GetVehicleSundryItemsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace="http://www.quotesvc.example/WebServices", ResponseNamespace="http://www.quotesvc.example/WebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public double GetPaintAdditional(double inNbHours) {
            object[] results = this.Invoke("GetPaintAdditional", new object[] {
                        inNbHours});
            return ((double)(results[0]));
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void GetPaintAdditionalAsync(double inNbHours) {
            this.GetPaintAdditionalAsync(inNbHours, null);
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void GetPaintAdditionalAsync(double inNbHours, object userState) {
            if ((this.GetPaintAdditionalOperationCompleted == null)) {
                this.GetPaintAdditionalOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetPaintAdditionalOperationCompleted);
            }
            this.InvokeAsync("GetPaintAdditional", new object[] {
                        inNbHours}, this.GetPaintAdditionalOperationCompleted, userState);
        }
        
        private void OnGetPaintAdditionalOperationCompleted(object arg) {
            if ((this.GetPaintAdditionalCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetPaintAdditionalCompleted(this, new GetPaintAdditionalCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace="http://www.quotesvc.example/WebServices", ResponseNamespace="http://www.quotesvc.example/WebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public double GetPaintLoading(double inNbHours) {
            object[] results = this.Invoke("GetPaintLoading", new object[] {
                        inNbHours});
            return ((double)(results[0]));
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void GetPaintLoadingAsync(double inNbHours) {
            this.GetPaintLoadingAsync(inNbHours, null);
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void GetPaintLoadingAsync(double inNbHours, object userState) {
            if ((this.GetPaintLoadingOperationCompleted == null)) {
                this.GetPaintLoadingOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetPaintLoadingOperationCompleted);
            }
            this.InvokeAsync("GetPaintLoading", new object[] {
                        inNbHours}, this.GetPaintLoadingOperationCompleted, userState);
        }
        
        private void OnGetPaintLoadingOperationCompleted(object arg) {
            if ((this.GetPaintLoadingCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetPaintLoadingCompleted(this, new GetPaintLoadingCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace="http://www.quotesvc.example/WebServices", ResponseNamespace="http://www.quotesvc.example/WebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [System.Runtime.InteropServices.ComVisible(false)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public double GetPaintRate(string inPaintCode) {
            object[] results = this.Invoke("GetPaintRate", new object[] {
                        inPaintCode});
            return ((double)(results[0]));
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void GetPaintRateAsync(string inPaintCode) {
            this.GetPaintRateAsync(inPaintCode, null);
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void GetPaintRateAsync(string inPaintCode, object userState) {
            if ((this.GetPaintRateOperationCompleted == null)) {
                this.GetPaintRateOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetPaintRateOperationCompleted);
            }
            this.InvokeAsync("GetPaintRate", new object[] {
                        inPaintCode}, this.GetPaintRateOperationCompleted, userState);
        }
        
        private void OnGetPaintRateOperationCompleted(object arg) {
            if ((this.GetPaintRateCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetPaintRateCompleted(this, new GetPaintRateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace="http://www.quotesvc.example/WebServices", ResponseNamespace="http://www.quotesvc.example/WebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("return")]
        public ModelData[] GetModelList(string makeID, int year) {
            object[] results = this.Invoke("GetModelList", new object[] {
                        makeID,
                        year});
            return ((ModelData[])(results[0]));
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void GetModelListAsync(string makeID, int year) {
            this.GetModelListAsync(makeID, year, null);
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void GetModelListAsync(string makeID, int year, object userState) {
            if ((this.GetModelListOperationCompleted == null)) {
                this.GetModelListOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetModelListOperationCompleted);
            }
            this.InvokeAsync("GetModelList", new object[] {
                        makeID,
                        year}, this.GetModelListOperationCompleted, userState);
        }
        
        private void OnGetModelListOperationCompleted(object arg) {
            if ((this.GetModelListCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetModelListCompleted(this, new GetModelListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace="http://www.quotesvc.example/WebServices", ResponseNamespace="http://www.quotesvc.example/WebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [System.Runtime.InteropServices.ComVisible(false)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public UserRegistrationKey registerUser(CompanyRecord companyRecord, MachineInfo machineInfo) {
            object[] results = this.Invoke("registerUser", new object[] {
                        companyRecord,
                        machineInfo});
            return ((UserRegistrationKey)(results[0]));
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void registerUserAsync(CompanyRecord companyRecord, MachineInfo machineInfo) {
            this.registerUserAsync(companyRecord, machineInfo, null);
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void registerUserAsync(CompanyRecord companyRecord, MachineInfo machineInfo, object userState) {
            if ((this.registerUserOperationCompleted == null)) {
                this.registerUserOperationCompleted = new System.Threading.SendOrPostCallback(this.OnregisterUserOperationCompleted);
            }
            this.InvokeAsync("registerUser", new object[] {
                        companyRecord,
                        machineInfo}, this.registerUserOperationCompleted, userState);
        }
        
        private void OnregisterUserOperationCompleted(object arg) {
            if ((this.registerUserCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.registerUserCompleted(this, new registerUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace="http://www.quotesvc.example/WebServices", ResponseNamespace="http://www.quotesvc.example/WebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [System.Runtime.InteropServices.ComVisible(false)]
        [return: System.Xml.Serialization.XmlArrayAttribute("return")]
        public MakeData[] GetMakeList() {
            object[] results = this.Invoke("GetMakeList", new object[0]);
            return ((MakeData[])(results[0]));
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void GetMakeListAsync() {
            this.GetMakeListAsync(null);
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void GetMakeListAsync(object userState) {
            if ((this.GetMakeListOperationCompleted == null)) {
                this.GetMakeListOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetMakeListOperationCompleted);
            }
            this.InvokeAsync("GetMakeList", new object[0], this.GetMakeListOperationCompleted, userState);
        }
        
        private void OnGetMakeListOperationCompleted(object arg) {
            if ((this.GetMakeListCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetMakeListCompleted(this, new GetMakeListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace="http://www.quotesvc.example/WebServices", ResponseNamespace="http://www.quotesvc.example/WebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [System.Runtime.InteropServices.ComVisible(false)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public UserRegistrationKey getUserRegistrationKey(CompanyRecord companyRecord) {
            object[] results = this.Invoke("getUserRegistrationKey", new object[] {
                        companyRecord});
            return ((UserRegistrationKey)(results[0]));
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void getUserRegistrationKeyAsync(CompanyRecord companyRecord) {
            this.getUserRegistrationKeyAsync(companyRecord, null);
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void getUserRegistrationKeyAsync(CompanyRecord companyRecord, object userState) {
            if ((this.getUserRegistrationKeyOperationCompleted == null)) {
                this.getUserRegistrationKeyOperationCompleted = new System.Threading.SendOrPostCallback(this.OngetUserRegistrationKeyOperationCompleted);
            }
            this.InvokeAsync("getUserRegistrationKey", new object[] {
                        companyRecord}, this.getUserRegistrationKeyOperationCompleted, userState);
        }
        
        private void OngetUserRegistrationKeyOperationCompleted(object arg) {
            if ((this.getUserRegistrationKeyCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.getUserRegistrationKeyCompleted(this, new getUserRegistrationKeyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace="http://www.quotesvc.example/WebServices", ResponseNamespace="http://www.quotesvc.example/WebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public string GetCYRODORJobID(string inCYRODORJobID, int inVariantID, int[] inPartArray) {
            object[] results = this.Invoke("GetCYRODORJobID", new object[] {
                        inCYRODORJobID,
                        inVariantID,
                        inPartArray});
            return ((string)(results[0]));
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void GetCYRODORJobIDAsync(string inCYRODORJobID, int inVariantID, int[] inPartArray) {
            this.GetCYRODORJobIDAsync(inCYRODORJobID, inVariantID, inPartArray, null);
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void GetCYRODORJobIDAsync(string inCYRODORJobID, int inVariantID, int[] inPartArray, object userState) {
            if ((this.GetCYRODORJobIDOperationCompleted == null)) {
                this.GetCYRODORJobIDOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetCYRODORJobIDOperationCompleted);
            }
            this.InvokeAsync("GetCYRODORJobID", new object[] {
                        inCYRODORJobID,
                        inVariantID,
                        inPartArray}, this.GetCYRODORJobIDOperationCompleted, userState);
        }
        
        private void OnGetCYRODORJobIDOperationCompleted(object arg) {
            if ((this.GetCYRODORJobIDCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetCYRODORJobIDCompleted(this, new GetCYRODORJobIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace="http://www.quotesvc.example/WebServices", ResponseNamespace="http://www.quotesvc.example/WebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public double GetRepair(double inNbHours) {
            object[] results = this.Invoke("GetRepair", new object[] {
                        inNbHours});
            return ((double)(results[0]));
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void GetRepairAsync(double inNbHours) {
            this.GetRepairAsync(inNbHours, null);
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void GetRepairAsync(double inNbHours, object userState) {
            if ((this.GetRepairOperationCompleted == null)) {
                this.GetRepairOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetRepairOperationCompleted);
            }
            this.InvokeAsync("GetRepair", new object[] {
                        inNbHours}, this.GetRepairOperationCompleted, userState);
        }
        
        private void OnGetRepairOperationCompleted(object arg) {
            if ((this.GetRepairCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetRepairCompleted(this, new GetRepairCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace="http://www.quotesvc.example/WebServices", ResponseNamespace="http://www.quotesvc.example/WebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [System.Runtime.InteropServices.ComVisible(false)]
        [return: System.Xml.Serialization.XmlArrayAttribute("return")]
        public int[] GetYearList(string makeID, string modelID) {
            object[] results = this.Invoke("GetYearList", new object[] {
                        makeID,
                        modelID});
            return ((int[])(results[0]));
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void GetYearListAsync(string makeID, string modelID) {
            this.GetYearListAsync(makeID, modelID, null);
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public void GetYearListAsync(string makeID, string modelID, object userState) {
            if ((this.GetYearListOperationCompleted == null)) {
                this.GetYearListOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetYearListOperationCompleted);
            }
            this.InvokeAsync("GetYearList", new object[] {
                        makeID,
                        modelID}, this.GetYearListOperationCompleted, userState);
        }
        
        private void OnGetYearListOperationCompleted(object arg) {
            if ((this.GetYearListCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetYearListCompleted(this, new GetYearListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public new void CancelAsync(object userState) {
            base.CancelAsync(userState);
        }
        
        private bool IsLocalFileSystemWebService(string url) {
            if (((url == null) 
                        || (url == string.Empty))) {
                return false;
            }
            System.Uri wsUri = new System.Uri(url);
            if (((wsUri.Port >= 1024) 
                        && (string.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) == 0))) {
                return true;
            }
            return false;
        }
    }
}
