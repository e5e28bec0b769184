namespace Taldetro.CYRODOR.CYRODORWebService {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3082")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="java:cyrodor")]
    [System.Runtime.InteropServices.ComVisible(false)]
    public partial class ModelVariant {
        
        private string nvicField;
        
        private string variantBodyTypeField;
        
        private int variantDoorsField;
        
        private string variantEngineField;
        
        private string variantIdField;
        
        private int variantMonthField;
        
        private string variantNameField;
        
        private string variantTransmissionField;
        
        private int variantYearField;
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        [System.Runtime.InteropServices.ComVisible(false)]
        public string nvic {
            get {
                return this.nvicField;
            }
            set {
                this.nvicField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        [System.Runtime.InteropServices.ComVisible(false)]
        public string variantBodyType {
            get {
                return this.variantBodyTypeField;
            }
            set {
                this.variantBodyTypeField = value;
            }
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public int variantDoors {
            get {
                return this.variantDoorsField;
            }
            set {
                this.variantDoorsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        [System.Runtime.InteropServices.ComVisible(false)]
        public string variantEngine {
            get {
                return this.variantEngineField;
            }
            set {
                this.variantEngineField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        [System.Runtime.InteropServices.ComVisible(false)]
        public string variantId {
            get {
                return this.variantIdField;
            }
            set {
                this.variantIdField = value;
            }
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public int variantMonth {
            get {
                return this.variantMonthField;
            }
            set {
                this.variantMonthField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        [System.Runtime.InteropServices.ComVisible(false)]
        public string variantName {
            get {
                return this.variantNameField;
            }
            set {
                this.variantNameField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        [System.Runtime.InteropServices.ComVisible(false)]
        public string variantTransmission {
            get {
                return this.variantTransmissionField;
            }
            set {
                this.variantTransmissionField = value;
            }
        }
        
        [System.Runtime.InteropServices.ComVisible(false)]
        public int variantYear {
            get {
                return this.variantYearField;
            }
            set {
                this.variantYearField = value;
            }
        }
    }
}
