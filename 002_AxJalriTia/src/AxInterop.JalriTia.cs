/*
 * Wraps a COM control as a Windows Forms control so a form can host it, call its methods and
 * handle its events; the control is identified by the class id passed to the base constructor.
 * Calls flow inward. Each public property and method checks that ocx holds the control's
 * _DBrasaVel interface and then forwards its arguments and result unchanged; when ocx is null it
 * throws InvalidActiveXStateException instead. Events flow outward. CreateSink connects an
 * AxBrasaVelEventMulticaster, built around this wrapper, to the control's _DBrasaVelEvents
 * connection point, and the internal RaiseOn methods fire the matching public events. The shared
 * state is ocx, eventMulticaster and cookie: AxHost fills them through AttachInterfaces and
 * CreateSink and releases the connection through DetachSink.
 */
namespace AxJalriTia {
    
    
    /// <summary>
    /// DesignTimeVisible lets the wrapper appear in the designer. ClsidAttribute records the same
    /// class id that the constructor hands to AxHost, so the two strings must stay identical.
    /// </summary>
    [System.ComponentModel.DesignTimeVisibleAttribute(true)]
    [System.ComponentModel.DefaultEventAttribute("ErrorNotFound")]
    [System.Windows.Forms.AxHost.ClsidAttribute("{ed511fa5-7a52-11d3-9f7c-00a0d2165ac9}")]
    public class AxBrasaVel : System.Windows.Forms.AxHost {
        
        /// <summary>
        /// Typed COM interface of the hosted control. It stays null until AttachInterfaces
        /// succeeds, and each forwarding member below checks it before use, so nothing reaches the
        /// control while it is null.
        /// </summary>
        private JalriTia._DBrasaVel ocx;
        
        /// <summary>
        /// Sink object created in CreateSink and given a reference to this wrapper. It is the
        /// object registered with the control's event connection point, and this class never clears
        /// it.
        /// </summary>
        private AxBrasaVelEventMulticaster eventMulticaster;

        /// <summary>
        /// Connection handle from CreateSink, used by DetachSink to disconnect. If the
        /// ConnectionPointCookie constructor throws, the assignment never happens and the field
        /// keeps its earlier value, which is null on a first attempt.
        /// </summary>
        private System.Windows.Forms.AxHost.ConnectionPointCookie cookie;

        /// <summary>
        /// AxHost uses the string given to the base constructor as the class id of the COM control
        /// to create. It matches ClsidAttribute above, so a change to one needs the same change to
        /// the other.
        /// </summary>
        public AxBrasaVel()
            : base("ed511fa5-7a52-11d3-9f7c-00a0d2165ac9") {
            // Registers AboutBox as the handler AxHost invokes for its about-box action. Until the
            // control is attached, that action throws InvalidActiveXStateException like any other
            // forwarded call.
            SetAboutBoxDelegate(new System.Windows.Forms.AxHost.AboutBoxDelegate(AboutBox));
        }
        
        /// <summary>
        /// DispId 1 ties this property to the control's dispatch member with that id. Hidden
        /// serialization keeps the designer from writing the property into form initialization
        /// code. Get and set go straight to the control, and the wrapper keeps no copy of the
        /// value.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual bool AlertDlg {
            get {
                // The getter and setter report different ActiveXInvokeKind values (PropertyGet,
                // PropertySet). This lets the exception show whether a read or a write hit the
                // unattached control.
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AlertDlg", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.AlertDlg;
            }
            set {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AlertDlg", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.AlertDlg = value;
            }
        }
        
        /// <summary>
        /// NotifyEndProcessing, ErrorUnknown, ErrorAll and NotifyAll use their own handler types
        /// with event-specific argument classes. Every other event here is a plain EventHandler
        /// carrying System.EventArgs.
        /// </summary>
        public event _DBrasaVelEvents_NotifyEndProcessingEventHandler NotifyEndProcessing;
        
        public event System.EventHandler NotifyNumbering;
        
        public event System.EventHandler NotifyDisconnection;
        
        public event System.EventHandler NotifyConnection;
        
        public event System.EventHandler NotifyCarrierLost;
        
        public event System.EventHandler NotifyTransfer;
        
        public event System.EventHandler ErrorTransaction;
        
        public event System.EventHandler ErrorLecteurNotReady;
        
        public event System.EventHandler ErrorLecteur;
        
        /// <summary>
        /// ErrorNotFound is named by the class's DefaultEventAttribute, so it is the event a
        /// designer wires up when the control is double-clicked.
        /// </summary>
        public event System.EventHandler ErrorNotFound;
        
        public event System.EventHandler ErrorCreateFile;
        
        public event System.EventHandler ErrorOpenFile;
        
        public event System.EventHandler ErrorCloseFile;
        
        public event System.EventHandler ErrorReadFile;
        
        public event System.EventHandler ErrorMemory;
        
        public event System.EventHandler ErrorLiaison;
        
        public event System.EventHandler ErrorPrinter;
        
        public event System.EventHandler ErrorModem;
        
        public event System.EventHandler ErrorGalss;
        
        public event System.EventHandler ErrorLecteurInit;
        
        public event System.EventHandler ErrorLecteurNotFree;
        
        public event System.EventHandler ErrorTAPI;
        
        public event System.EventHandler ErrorTAPINotFree;
        
        public event System.EventHandler ErrorSessionStart;
        
        public event System.EventHandler ErrorSessionStop;
        
        public event System.EventHandler ErrorSuspend;
        
        public event System.EventHandler ErrorNoAction;
        
        public event _DBrasaVelEvents_ErrorUnknownEventHandler ErrorUnknown;
        
        /// <summary>
        /// ErrorAll and NotifyAll sit beside the specific Error and Notify events. This class
        /// raises each one only from its own RaiseOn method and never fires one event from another.
        /// </summary>
        public event _DBrasaVelEvents_ErrorAllEventHandler ErrorAll;
        
        public event System.EventHandler OkButtonClick;
        
        public event System.EventHandler CancelButtonClick;
        
        public event System.EventHandler ErrorParams;
        
        public event _DBrasaVelEvents_NotifyAllEventHandler NotifyAll;
        
        public event System.EventHandler NotifyStatus;
        
        public event System.EventHandler NotifyFunctions;
        
        public event System.EventHandler NotifyTransaction;
        
        public event System.EventHandler NotifyCancel;
        
        public event System.EventHandler NotifyDead;
        
        public event System.EventHandler NotifyNoLecteur;
        
        public event System.EventHandler NotifyPrintStart;
        
        public event System.EventHandler NotifyPrintEnd;
        
        /// <summary>
        /// If ocx is null, this and every method below throws InvalidActiveXStateException carrying
        /// its own name and MethodInvoke. Otherwise each returns the control's result unchanged, so
        /// a false or zero result comes from the control, not from this wrapper.
        /// </summary>
        public virtual bool IsSetupModem() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("IsSetupModem", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.IsSetupModem();
        }
        
        /// <summary>
        /// A modem can be chosen here by name or, in the next method, by number. The argument goes
        /// to the control as given: the wrapper does not check the string for null or the number
        /// for range, and leaves any such checks to the control.
        /// </summary>
        public virtual bool SetupModemByName(string strLiaisonName) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetupModemByName", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SetupModemByName(strLiaisonName);
        }
        
        public virtual bool SetupModemByID(int lDeviceID) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetupModemByID", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SetupModemByID(lDeviceID);
        }
        
        /// <summary>
        /// Pairs with SetTranslateModem further down. The string is fetched from the control on
        /// each call and nothing is cached here.
        /// </summary>
        public virtual string GetTranslateModem() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetTranslateModem", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetTranslateModem();
        }
        
        /// <summary>
        /// Each Is query asks the control for its current state on every call, so two calls in a
        /// row can return different answers.
        /// </summary>
        public virtual bool IsLecteurFree() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("IsLecteurFree", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.IsLecteurFree();
        }
        
        public virtual bool IsSuspend() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("IsSuspend", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.IsSuspend();
        }
        
        public virtual bool IsProcessing() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("IsProcessing", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.IsProcessing();
        }
        
        public virtual bool IsConnection() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("IsConnection", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.IsConnection();
        }
        
        /// <summary>
        /// Returns the control's bool result; the wrapper does not compare the new string with what
        /// GetTranslateModem returned before.
        /// </summary>
        public virtual bool SetTranslateModem(string strTranslate) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetTranslateModem", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SetTranslateModem(strTranslate);
        }
        
        /// <summary>
        /// StartSession, StopSession and IsStartSession form one group. The wrapper keeps no
        /// session flag of its own, so IsStartSession is how a caller learns the state through this
        /// class.
        /// </summary>
        public virtual bool StartSession() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("StartSession", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.StartSession();
        }
        
        /// <summary>
        /// ReadNbAlias and ReadAliasName both take a lLiaisonID, so aliases are counted and named
        /// per liaison. The ids pass through unchanged, and any bounds checking happens inside the
        /// control.
        /// </summary>
        public virtual int ReadNbAlias(int lLiaisonID) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ReadNbAlias", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.ReadNbAlias(lLiaisonID);
        }
        
        /// <summary>
        /// Pairs with ReadNbLiaisons further down, which gives the count for this lookup. The
        /// wrapper does not check lLiaisonID against that count.
        /// </summary>
        public virtual string ReadLiaisonName(int lLiaisonID) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ReadLiaisonName", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.ReadLiaisonName(lLiaisonID);
        }
        
        public virtual string ReadAliasName(int lLiaisonID, int lAliasID) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ReadAliasName", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.ReadAliasName(lLiaisonID, lAliasID);
        }
        
        /// <summary>
        /// ReadNbModems and ReadModemName follow the same count-then-name pattern as liaisons and
        /// aliases, with the same lack of range checks in the wrapper.
        /// </summary>
        public virtual int ReadNbModems() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ReadNbModems", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.ReadNbModems();
        }
        
        public virtual string ReadModemName(int lModemID) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ReadModemName", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.ReadModemName(lModemID);
        }
        
        /// <summary>
        /// GetLastError and GetTAPILastError return separate codes from the control.
        /// GetErrorMessage below returns the control's text for a given code, and no mapping
        /// between codes and text exists in this class.
        /// </summary>
        public virtual int GetLastError() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetLastError", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetLastError();
        }
        
        /// <summary>
        /// This method, GetParentWnd and the dialog methods carry a window handle as a plain int.
        /// It is passed as given, with no conversion to or from IntPtr.
        /// </summary>
        public virtual bool SetParentWnd(int hParentWnd) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetParentWnd", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SetParentWnd(hParentWnd);
        }
        
        public virtual int GetParentWnd() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetParentWnd", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetParentWnd();
        }
        
        /// <summary>
        /// IsLecteurUsePrinter, IsLecteurUseModem and IsLecteurUseFunction are three independent
        /// boolean queries; the wrapper does not combine them or derive one from another.
        /// </summary>
        public virtual bool IsLecteurUsePrinter() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("IsLecteurUsePrinter", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.IsLecteurUsePrinter();
        }
        
        public virtual bool IsLecteurUseModem() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("IsLecteurUseModem", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.IsLecteurUseModem();
        }
        
        public virtual bool IsLecteurUseFunction() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("IsLecteurUseFunction", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.IsLecteurUseFunction();
        }
        
        /// <summary>
        /// GetLecteurName and GetLecteurID read from the control; SetLecteurByName and
        /// SetLecteurByID below pass a name or number to it. A false result from a setter is
        /// returned as is and does not throw.
        /// </summary>
        public virtual string GetLecteurName() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetLecteurName", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetLecteurName();
        }
        
        public virtual int GetLecteurID() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetLecteurID", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetLecteurID();
        }
        
        public virtual bool SetLecteurByName(string strLecteurName) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetLecteurByName", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SetLecteurByName(strLecteurName);
        }
        
        public virtual bool SetLecteurByID(int nLecteurName) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetLecteurByID", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SetLecteurByID(nLecteurName);
        }
        
        /// <summary>
        /// DetectLecteurName and DetectLecteurID are separate calls to the control from
        /// GetLecteurName and GetLecteurID. This class does not relate their results or store
        /// either one.
        /// </summary>
        public virtual string DetectLecteurName() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DetectLecteurName", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.DetectLecteurName();
        }
        
        public virtual int DetectLecteurID() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DetectLecteurID", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.DetectLecteurID();
        }
        
        /// <summary>
        /// AboutBox is reached both directly and through the delegate registered in the
        /// constructor; both paths go through the same null check.
        /// </summary>
        public virtual void AboutBox() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AboutBox", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.AboutBox();
        }
        
        /// <summary>
        /// EventTransaction takes the same dMontant and lDevise as Transaction but no window
        /// handle. The double and int reach the control unchanged, so no rounding or validation of
        /// either happens here.
        /// </summary>
        public virtual bool EventTransaction(double dMontant, int lDevise) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EventTransaction", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.EventTransaction(dMontant, lDevise);
        }
        
        /// <summary>
        /// EventFunction, EventStatus, EventCancel and EventSuspend take no arguments and each
        /// returns the control's bool result.
        /// </summary>
        public virtual bool EventFunction() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EventFunction", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.EventFunction();
        }
        
        public virtual bool EventStatus() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EventStatus", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.EventStatus();
        }
        
        public virtual bool EventCancel() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EventCancel", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.EventCancel();
        }
        
        public virtual bool EventSuspend() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EventSuspend", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.EventSuspend();
        }
        
        /// <summary>
        /// Takes an error code as an int and returns the control's string for it unchanged; an
        /// unknown code is handled by the control, not here.
        /// </summary>
        public virtual string GetErrorMessage(int lErrCode) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetErrorMessage", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetErrorMessage(lErrCode);
        }
        
        public virtual int GetTAPILastError() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetTAPILastError", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetTAPILastError();
        }
        
        /// <summary>
        /// Returns the control's string as is; the wrapper neither parses nor formats it.
        /// </summary>
        public virtual string GetDialNumber() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetDialNumber", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetDialNumber();
        }
        
        public virtual bool StopSession() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("StopSession", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.StopSession();
        }
        
        /// <summary>
        /// LoadConfig and SaveConfig take the same kind of lpKey string. The wrapper only forwards
        /// it, so what the key selects is up to the control.
        /// </summary>
        public virtual bool LoadConfig(string lpKey) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LoadConfig", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.LoadConfig(lpKey);
        }
        
        public virtual bool SaveConfig(string lpKey) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SaveConfig", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SaveConfig(lpKey);
        }
        
        /// <summary>
        /// Count used together with ReadLiaisonName, ReadNbAlias and ReadAliasName above; it is
        /// read fresh from the control on each call.
        /// </summary>
        public virtual int ReadNbLiaisons() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ReadNbLiaisons", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.ReadNbLiaisons();
        }
        
        /// <summary>
        /// ConfigModemDlg and the Setup Dlg methods return the control's bool result. The wrapper
        /// keeps nothing from them, so the matching IsSetup queries ask the control directly
        /// afterwards.
        /// </summary>
        public virtual bool ConfigModemDlg(int hParentWnd) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ConfigModemDlg", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.ConfigModemDlg(hParentWnd);
        }
        
        public virtual bool SetupLiaisonDlg(int hParentWnd) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetupLiaisonDlg", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SetupLiaisonDlg(hParentWnd);
        }
        
        public virtual bool SetupModemDlg(int hParentWnd) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetupModemDlg", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SetupModemDlg(hParentWnd);
        }
        
        public virtual bool SetupPrinterDlg(int hParentWnd) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetupPrinterDlg", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SetupPrinterDlg(hParentWnd);
        }
        
        /// <summary>
        /// Passes the handle, dMontant and lDevise straight to the control and returns its bool.
        /// The outcome may also arrive through events such as NotifyTransaction or
        /// ErrorTransaction, which the wrapper raises only when their RaiseOn methods are called.
        /// </summary>
        public virtual bool Transaction(int hParentWnd, double dMontant, int lDevise) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Transaction", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.Transaction(hParentWnd, dMontant, lDevise);
        }
        
        public virtual bool Function(int hParentWnd) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Function", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.Function(hParentWnd);
        }
        
        /// <summary>
        /// Asks the control directly; StartSession and StopSession do not update any flag here that
        /// this could read instead.
        /// </summary>
        public virtual bool IsStartSession() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("IsStartSession", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.IsStartSession();
        }
        
        public virtual bool IsSetupLiaison() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("IsSetupLiaison", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.IsSetupLiaison();
        }
        
        /// <summary>
        /// GetLiaisonID and GetLiaisonName read from the control; SetLiaisonByID and
        /// SetLiaisonByName pass an id or name to it. The same no-range-check rule applies as for
        /// the other ID and name setters.
        /// </summary>
        public virtual int GetLiaisonID() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetLiaisonID", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetLiaisonID();
        }
        
        public virtual string GetLiaisonName() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetLiaisonName", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetLiaisonName();
        }
        
        public virtual bool SetLiaisonByID(int lLiaisonID) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetLiaisonByID", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SetLiaisonByID(lLiaisonID);
        }
        
        public virtual bool SetLiaisonByName(string strLiaisonName) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetLiaisonByName", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SetLiaisonByName(strLiaisonName);
        }
        
        /// <summary>
        /// IsSetupPrinter and the GetPrint methods below read printer settings from the control
        /// each time. GetPrintOrientation and GetPrintDocSize return short values exactly as the
        /// control gives them.
        /// </summary>
        public virtual bool IsSetupPrinter() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("IsSetupPrinter", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.IsSetupPrinter();
        }
        
        public virtual string GetPrintDevice() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetPrintDevice", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetPrintDevice();
        }
        
        public virtual short GetPrintOrientation() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetPrintOrientation", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetPrintOrientation();
        }
        
        public virtual short GetPrintDocSize() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetPrintDocSize", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetPrintDocSize();
        }
        
        /// <summary>
        /// GetPrintDevMode and the two ints of SetPrintSetup are raw int values. This class does
        /// not interpret, convert or validate them.
        /// </summary>
        public virtual int GetPrintDevMode() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetPrintDevMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetPrintDevMode();
        }
        
        public virtual bool SetPrintSetup(int lDevNames, int lDevMode) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetPrintSetup", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SetPrintSetup(lDevNames, lDevMode);
        }
        
        /// <summary>
        /// AxHost calls this to connect events. The multicaster is built first because the cookie
        /// constructor needs it as the sink for _DBrasaVelEvents. If connecting throws, the
        /// exception is swallowed: methods still work through ocx, but the control's events do not
        /// reach the public events here.
        /// </summary>
        protected override void CreateSink() {
            try {
                this.eventMulticaster = new AxBrasaVelEventMulticaster(this);
                this.cookie = new System.Windows.Forms.AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(JalriTia._DBrasaVelEvents));
            }
            catch (System.Exception) {
            }
        }
        
        /// <summary>
        /// AxHost calls this when tearing down the event connection. Disconnect undoes the link
        /// made in CreateSink. If cookie was never set, the exception from the call is caught, so
        /// teardown continues without error.
        /// </summary>
        protected override void DetachSink() {
            try {
                this.cookie.Disconnect();
            }
            catch (System.Exception) {
            }
        }
        
        /// <summary>
        /// AxHost runs this before CreateSink once the control exists. It is the only place ocx is
        /// set. If GetOcx returns an object that does not implement _DBrasaVel, the cast throws and
        /// the exception is swallowed. ocx then stays null, so every member of this class throws
        /// InvalidActiveXStateException instead of reaching the control.
        /// </summary>
        protected override void AttachInterfaces() {
            try {
                this.ocx = ((JalriTia._DBrasaVel)(this.GetOcx()));
            }
            catch (System.Exception) {
            }
        }
        
        /// <summary>
        /// Internal access limits callers to code in this assembly. sender and e are passed through
        /// as received, so sender need not be this wrapper. With no subscribers, the call does
        /// nothing.
        /// </summary>
        internal void RaiseOnNotifyEndProcessing(object sender, _DBrasaVelEvents_NotifyEndProcessingEvent e) {
            if ((this.NotifyEndProcessing != null)) {
                this.NotifyEndProcessing(sender, e);
            }
        }
        
        /// <summary>
        /// The plain EventHandler raisers, this one included, differ only in which event they fire;
        /// each checks its own event for null before invoking it.
        /// </summary>
        internal void RaiseOnNotifyNumbering(object sender, System.EventArgs e) {
            if ((this.NotifyNumbering != null)) {
                this.NotifyNumbering(sender, e);
            }
        }
        
        internal void RaiseOnNotifyDisconnection(object sender, System.EventArgs e) {
            if ((this.NotifyDisconnection != null)) {
                this.NotifyDisconnection(sender, e);
            }
        }
        
        internal void RaiseOnNotifyConnection(object sender, System.EventArgs e) {
            if ((this.NotifyConnection != null)) {
                this.NotifyConnection(sender, e);
            }
        }
        
        internal void RaiseOnNotifyCarrierLost(object sender, System.EventArgs e) {
            if ((this.NotifyCarrierLost != null)) {
                this.NotifyCarrierLost(sender, e);
            }
        }
        
        internal void RaiseOnNotifyTransfer(object sender, System.EventArgs e) {
            if ((this.NotifyTransfer != null)) {
                this.NotifyTransfer(sender, e);
            }
        }
        
        /// <summary>
        /// Fires ErrorTransaction only; it does not also raise ErrorAll, which needs its own
        /// RaiseOnErrorAll call.
        /// </summary>
        internal void RaiseOnErrorTransaction(object sender, System.EventArgs e) {
            if ((this.ErrorTransaction != null)) {
                this.ErrorTransaction(sender, e);
            }
        }
        
        internal void RaiseOnErrorLecteurNotReady(object sender, System.EventArgs e) {
            if ((this.ErrorLecteurNotReady != null)) {
                this.ErrorLecteurNotReady(sender, e);
            }
        }
        
        internal void RaiseOnErrorLecteur(object sender, System.EventArgs e) {
            if ((this.ErrorLecteur != null)) {
                this.ErrorLecteur(sender, e);
            }
        }
        
        internal void RaiseOnErrorNotFound(object sender, System.EventArgs e) {
            if ((this.ErrorNotFound != null)) {
                this.ErrorNotFound(sender, e);
            }
        }
        
        internal void RaiseOnErrorCreateFile(object sender, System.EventArgs e) {
            if ((this.ErrorCreateFile != null)) {
                this.ErrorCreateFile(sender, e);
            }
        }
        
        internal void RaiseOnErrorOpenFile(object sender, System.EventArgs e) {
            if ((this.ErrorOpenFile != null)) {
                this.ErrorOpenFile(sender, e);
            }
        }
        
        internal void RaiseOnErrorCloseFile(object sender, System.EventArgs e) {
            if ((this.ErrorCloseFile != null)) {
                this.ErrorCloseFile(sender, e);
            }
        }
        
        internal void RaiseOnErrorReadFile(object sender, System.EventArgs e) {
            if ((this.ErrorReadFile != null)) {
                this.ErrorReadFile(sender, e);
            }
        }
        
        internal void RaiseOnErrorMemory(object sender, System.EventArgs e) {
            if ((this.ErrorMemory != null)) {
                this.ErrorMemory(sender, e);
            }
        }
        
        internal void RaiseOnErrorLiaison(object sender, System.EventArgs e) {
            if ((this.ErrorLiaison != null)) {
                this.ErrorLiaison(sender, e);
            }
        }
        
        internal void RaiseOnErrorPrinter(object sender, System.EventArgs e) {
            if ((this.ErrorPrinter != null)) {
                this.ErrorPrinter(sender, e);
            }
        }
        
        internal void RaiseOnErrorModem(object sender, System.EventArgs e) {
            if ((this.ErrorModem != null)) {
                this.ErrorModem(sender, e);
            }
        }
        
        /// <summary>
        /// Same null-checked pattern as the other raisers; a handler that throws propagates out to
        /// whoever called this method.
        /// </summary>
        internal void RaiseOnErrorGalss(object sender, System.EventArgs e) {
            if ((this.ErrorGalss != null)) {
                this.ErrorGalss(sender, e);
            }
        }
        
        internal void RaiseOnErrorLecteurInit(object sender, System.EventArgs e) {
            if ((this.ErrorLecteurInit != null)) {
                this.ErrorLecteurInit(sender, e);
            }
        }
        
        internal void RaiseOnErrorLecteurNotFree(object sender, System.EventArgs e) {
            if ((this.ErrorLecteurNotFree != null)) {
                this.ErrorLecteurNotFree(sender, e);
            }
        }
        
        internal void RaiseOnErrorTAPI(object sender, System.EventArgs e) {
            if ((this.ErrorTAPI != null)) {
                this.ErrorTAPI(sender, e);
            }
        }
        
        internal void RaiseOnErrorTAPINotFree(object sender, System.EventArgs e) {
            if ((this.ErrorTAPINotFree != null)) {
                this.ErrorTAPINotFree(sender, e);
            }
        }
        
        internal void RaiseOnErrorSessionStart(object sender, System.EventArgs e) {
            if ((this.ErrorSessionStart != null)) {
                this.ErrorSessionStart(sender, e);
            }
        }
        
        internal void RaiseOnErrorSessionStop(object sender, System.EventArgs e) {
            if ((this.ErrorSessionStop != null)) {
                this.ErrorSessionStop(sender, e);
            }
        }
        
        internal void RaiseOnErrorSuspend(object sender, System.EventArgs e) {
            if ((this.ErrorSuspend != null)) {
                this.ErrorSuspend(sender, e);
            }
        }
        
        internal void RaiseOnErrorNoAction(object sender, System.EventArgs e) {
            if ((this.ErrorNoAction != null)) {
                this.ErrorNoAction(sender, e);
            }
        }
        
        /// <summary>
        /// Takes the control's ErrorUnknown argument class rather than EventArgs and hands it to
        /// subscribers unchanged.
        /// </summary>
        internal void RaiseOnErrorUnknown(object sender, _DBrasaVelEvents_ErrorUnknownEvent e) {
            if ((this.ErrorUnknown != null)) {
                this.ErrorUnknown(sender, e);
            }
        }
        
        /// <summary>
        /// Passes its event-specific argument object straight to ErrorAll subscribers, with no copy
        /// or filtering.
        /// </summary>
        internal void RaiseOnErrorAll(object sender, _DBrasaVelEvents_ErrorAllEvent e) {
            if ((this.ErrorAll != null)) {
                this.ErrorAll(sender, e);
            }
        }
        
        internal void RaiseOnOkButtonClick(object sender, System.EventArgs e) {
            if ((this.OkButtonClick != null)) {
                this.OkButtonClick(sender, e);
            }
        }
        
        internal void RaiseOnCancelButtonClick(object sender, System.EventArgs e) {
            if ((this.CancelButtonClick != null)) {
                this.CancelButtonClick(sender, e);
            }
        }
        
        internal void RaiseOnErrorParams(object sender, System.EventArgs e) {
            if ((this.ErrorParams != null)) {
                this.ErrorParams(sender, e);
            }
        }
        
        /// <summary>
        /// NotifyAll counterpart of RaiseOnErrorAll; it fires only NotifyAll, not any specific
        /// Notify event.
        /// </summary>
        internal void RaiseOnNotifyAll(object sender, _DBrasaVelEvents_NotifyAllEvent e) {
            if ((this.NotifyAll != null)) {
                this.NotifyAll(sender, e);
            }
        }
        
        internal void RaiseOnNotifyStatus(object sender, System.EventArgs e) {
            if ((this.NotifyStatus != null)) {
                this.NotifyStatus(sender, e);
            }
        }
        
        internal void RaiseOnNotifyFunctions(object sender, System.EventArgs e) {
            if ((this.NotifyFunctions != null)) {
                this.NotifyFunctions(sender, e);
            }
        }
        
        internal void RaiseOnNotifyTransaction(object sender, System.EventArgs e) {
            if ((this.NotifyTransaction != null)) {
                this.NotifyTransaction(sender, e);
            }
        }
        
        internal void RaiseOnNotifyCancel(object sender, System.EventArgs e) {
            if ((this.NotifyCancel != null)) {
                this.NotifyCancel(sender, e);
            }
        }
        
        internal void RaiseOnNotifyDead(object sender, System.EventArgs e) {
            if ((this.NotifyDead != null)) {
                this.NotifyDead(sender, e);
            }
        }
        
        internal void RaiseOnNotifyNoLecteur(object sender, System.EventArgs e) {
            if ((this.NotifyNoLecteur != null)) {
                this.NotifyNoLecteur(sender, e);
            }
        }
        
        internal void RaiseOnNotifyPrintStart(object sender, System.EventArgs e) {
            if ((this.NotifyPrintStart != null)) {
                this.NotifyPrintStart(sender, e);
            }
        }
        
        /// <summary>
        /// Last of the raisers. A new event needs a public event field, a raiser like this one and
        /// the matching call from the sink side to be reachable.
        /// </summary>
        internal void RaiseOnNotifyPrintEnd(object sender, System.EventArgs e) {
            if ((this.NotifyPrintEnd != null)) {
                this.NotifyPrintEnd(sender, e);
            }
        }
    }
}
