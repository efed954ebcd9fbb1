/*
 * Issues an invoice for a payment received from one company, against the invoice series held in
 * session, and then prints it. Page_Load runs on every request, before any button or list handler.
 * It checks the user's permissions, loads the series, the workstation and the IVA rate into page
 * fields, and on the first request also loads the payment types, products, default comment and
 * company data. BtnAceptar_Click checks the comment format and calls RealizarFactura. Inside one
 * transaction, RealizarFactura updates the company's payment defaults and locks the series folio.
 * It then either writes the movement, invoice and article rows itself (product mode) or runs the
 * FacturaDebito procedure, then prints the invoice and redirects to the company list. Session keys
 * NumSerie1, NumSerie2, idenvalidar, adaptador, Opcion103 and FechaEmision carry state between
 * this page and the series selection page.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Diagnostics;
using System.Drawing;
using System.Web;
using System.Web.Security;
using System.Web.SessionState;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace privivan {
    /// <summary>
    /// Implementing IRequiresSessionState gives the handler read-write session access, which every
    /// step here relies on for series, user, workstation and date values.
    /// </summary>
    public class factura_deposito : System.Web.UI.Page, System.Web.SessionState.IRequiresSessionState {

        /// <summary>
        /// Backing fields for the controls whose property setters attach event handlers; the
        /// matching properties wire the handler whenever the control is assigned.
        /// </summary>
        private System.Web.UI.WebControls.DropDownList _CTipoPago;
        private System.Web.UI.WebControls.CheckBox _ChkUsarProducto;
        private System.Web.UI.WebControls.Button _BtnCambiarSerie;
        private BtnVELLARO.BotonEnviar _BtnAceptar;
        private System.Web.UI.WebControls.Button _BtnCancelar;

        /// <summary>
        /// Hooks Page_Init and Page_Load to the page lifecycle, so Page_Load runs on every request,
        /// postbacks included, before the clicked button's handler.
        /// </summary>
        public factura_deposito() {
            this.Init += new EventHandler(Page_Init);
            this.Load += new EventHandler(Page_Load);
        }

        /// <summary>
        /// Alert box that BtnAceptar_Click uses to report a comment field whose value count doesn't
        /// match the payment method's format.
        /// </summary>
        protected virtual BunnyBear.msgBox Mensaje { get; set; }

        /// <summary>
        /// Receives the identifier computed in Page_Load; its value is appended to the redirect
        /// URLs of both the accept and the cancel paths.
        /// </summary>
        protected virtual System.Web.UI.HtmlControls.HtmlInputHidden idenvalidar { get; set; }
        protected virtual System.Web.UI.HtmlControls.HtmlInputHidden idenvalidar2 { get; set; }
        /// <summary>
        /// Holds the session ID copied in Page_Load, which is also used as the key to find this
        /// workstation's number in TEstacionesTrabajo.
        /// </summary>
        protected virtual System.Web.UI.HtmlControls.HtmlInputHidden adaptador { get; set; }
        protected virtual System.Web.UI.HtmlControls.HtmlInputHidden opcion { get; set; }
        protected virtual System.Web.UI.WebControls.Label Titulo { get; set; }
        /// <summary>
        /// These text boxes are filled by Page_Load and read back by RealizarFactura as SQL
        /// parameters; CNumFactura is overwritten there with the folio read under lock.
        /// </summary>
        protected virtual System.Web.UI.WebControls.TextBox CNumEmpresa { get; set; }
        protected virtual System.Web.UI.WebControls.TextBox CIVA { get; set; }
        protected virtual System.Web.UI.WebControls.TextBox CNumEs { get; set; }
        protected virtual System.Web.UI.WebControls.TextBox CNumFactura { get; set; }
        protected virtual System.Web.UI.WebControls.TextBox CNumSerie { get; set; }
        protected virtual System.Web.UI.WebControls.TextBox CDescripcionSerie { get; set; }
        protected virtual System.Web.UI.WebControls.TextBox CNumUsuario { get; set; }
        protected virtual System.Web.UI.WebControls.Label LUsuario { get; set; }
        protected virtual System.Web.UI.WebControls.Label LRazonSocial { get; set; }
        protected virtual System.Web.UI.WebControls.Label LSiglas { get; set; }
        protected virtual System.Web.UI.WebControls.Label LDireccion { get; set; }
        protected virtual System.Web.UI.WebControls.Label LRFC { get; set; }
        protected virtual System.Web.UI.WebControls.Label LNumFactura { get; set; }
        protected virtual System.Web.UI.WebControls.Label LFechaEmision { get; set; }
        /// <summary>
        /// The emission date, parsed with Convert.ToDateTime in Page_Load and in RealizarFactura,
        /// so a value that doesn't parse throws in both places.
        /// </summary>
        protected virtual System.Web.UI.HtmlControls.HtmlInputText CFechaEmision { get; set; }
        protected virtual System.Web.UI.WebControls.RequiredFieldValidator VFechaEmision { get; set; }
        /// <summary>
        /// The ValueToCompare of both compare validators is set in Page_Load on the first request:
        /// the first from Fechas.FechaFacturacionInicial(-1), the second to today's short date.
        /// </summary>
        protected virtual System.Web.UI.WebControls.CompareValidator REFechaEmision { get; set; }
        protected virtual System.Web.UI.WebControls.CompareValidator REFechaEmision2 { get; set; }
        protected virtual System.Web.UI.WebControls.TextBox CMonto { get; set; }
        protected virtual System.Web.UI.WebControls.RequiredFieldValidator VMonto { get; set; }
        protected virtual System.Web.UI.WebControls.RangeValidator REMonto { get; set; }
        protected virtual System.Web.UI.WebControls.TextBox CConcepto { get; set; }
        protected virtual System.Web.UI.WebControls.RequiredFieldValidator VConcepto { get; set; }
        /// <summary>
        /// Each item value is a '#'-joined string built by the product query in Page_Load;
        /// RealizarFactura splits it to get the price and the IEPS per unit.
        /// </summary>
        protected virtual System.Web.UI.WebControls.DropDownList CProducto { get; set; }
        

        /// <summary>
        /// Each setter detaches the handler from the control being replaced and attaches it to the
        /// new one. Delegate.Combine with a single delegate returns that delegate, and delegate
        /// equality compares target and method, so the removal matches the earlier addition.
        /// </summary>
        protected virtual System.Web.UI.WebControls.DropDownList CTipoPago {
            get {
                return _CTipoPago;

            }
            set {
                EventHandler wrappedHandler =
                Delegate.Combine(new EventHandler(CTipoPago_SelectedIndexChanged)) as EventHandler;
                if ((_CTipoPago != null)) {
                    _CTipoPago.SelectedIndexChanged -= wrappedHandler;
                }
                _CTipoPago = value;
                if ((_CTipoPago != null)) {
                    _CTipoPago.SelectedIndexChanged += wrappedHandler;
                }

            }
        }


        protected virtual System.Web.UI.WebControls.TextBox CInfoAdicional { get; set; }
        protected virtual System.Web.UI.WebControls.Label lblComentariosMetodoPago { get; set; }
        protected virtual System.Web.UI.WebControls.Label lblNumCtaPago { get; set; }
        protected virtual System.Web.UI.WebControls.TextBox txtNumCtaPago { get; set; }
        protected virtual System.Web.UI.WebControls.RegularExpressionValidator RegularExpressionValidator1 { get; set; }


        /// <summary>
        /// The same wiring pattern, for the checkbox that switches between product mode and a
        /// free-text concept.
        /// </summary>
        protected virtual System.Web.UI.WebControls.CheckBox ChkUsarProducto {
            get {
                return _ChkUsarProducto;

            }
            set {
                EventHandler wrappedHandler =
                Delegate.Combine(new EventHandler(ChkUsarProducto_CheckedChanged)) as EventHandler;
                if ((_ChkUsarProducto != null)) {
                    _ChkUsarProducto.CheckedChanged -= wrappedHandler;
                }
                _ChkUsarProducto = value;
                if ((_ChkUsarProducto != null)) {
                    _ChkUsarProducto.CheckedChanged += wrappedHandler;
                }

            }
        }


        /// <summary>
        /// Shown only for electronic series. Its DameValor result chooses the output in
        /// RealizarFactura: 2 sends the invoice by email, and 3 clears the electronic file name
        /// from the final redirect.
        /// </summary>
        protected virtual ASP.controles_controlfacturacionelectronica_ascx controlFacturacionElectronica { get; set; }


        /// <summary>
        /// Visible only when Session["NumSerie2"] is "1".
        /// </summary>
        protected virtual System.Web.UI.WebControls.Button BtnCambiarSerie {
            get {
                return _BtnCambiarSerie;

            }
            set {
                EventHandler wrappedHandler =
                Delegate.Combine(new EventHandler(BtnCambiarSerie_Click)) as EventHandler;
                if ((_BtnCambiarSerie != null)) {
                    _BtnCambiarSerie.Click -= wrappedHandler;
                }
                _BtnCambiarSerie = value;
                if ((_BtnCambiarSerie != null)) {
                    _BtnCambiarSerie.Click += wrappedHandler;
                }

            }
        }


        /// <summary>
        /// Its client onclick is set on the first request to relabel the button and turn it red
        /// while the postback runs.
        /// </summary>
        protected virtual BtnVELLARO.BotonEnviar BtnAceptar {
            get {
                return _BtnAceptar;

            }
            set {
                EventHandler wrappedHandler =
                Delegate.Combine(new EventHandler(BtnAceptar_Click)) as EventHandler;
                if ((_BtnAceptar != null)) {
                    _BtnAceptar.Click -= wrappedHandler;
                }
                _BtnAceptar = value;
                if ((_BtnAceptar != null)) {
                    _BtnAceptar.Click += wrappedHandler;
                }

            }
        }


        protected virtual System.Web.UI.WebControls.Button BtnCancelar {
            get {
                return _BtnCancelar;

            }
            set {
                EventHandler wrappedHandler =
                Delegate.Combine(new EventHandler(BtnCancelar_Click)) as EventHandler;
                if ((_BtnCancelar != null)) {
                    _BtnCancelar.Click -= wrappedHandler;
                }
                _BtnCancelar = value;
                if ((_BtnCancelar != null)) {
                    _BtnCancelar.Click += wrappedHandler;
                }

            }
        }


        protected virtual System.Web.UI.HtmlControls.HtmlForm forma { get; set; }

        /// <summary>
        /// Typed views of the current context's profile and application objects, obtained by
        /// casting.
        /// </summary>
        protected System.Web.Profile.DefaultProfile Profile {
            get {
                return ((System.Web.Profile.DefaultProfile)(this.Context.Profile));
            }
        }
        protected ASP.global_asax ApplicationInstance {
            get {
                return ((ASP.global_asax)(this.Context.ApplicationInstance));
            }
        }

        /// <summary>
        /// Empty; Page_Init calls it and nothing else.
        /// </summary>
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent() {

        }

        private void Page_Init(object sender, EventArgs e) {
            InitializeComponent();
        }

        /// <summary>
        /// Request order matters here. The identifier and the series must be set before the
        /// permission checks and the series query. The connection opened here serves every read,
        /// including the first-request bindings, and is closed only at the end.
        /// </summary>
        private void Page_Load(object sender, EventArgs e) {
            
            try {
                // Derives a value from the client's remote address and keeps it in session.
                Session["CadenaLID"] = Identificador.ObtenerCadenaLID(Request.ServerVariables["REMOTE_ADDR"]);

                // Computes the validation identifier from the connection string, the session ID,
                // the previous identifier and the posted idenvalidar2 value. Both permission
                // checks below use it.
                Session["idenvalidar"] = Identificador.ObtenerIdentificador(System.Convert.ToString(Application["Conexion"]), System.Convert.ToString(Session["IDSession"]), System.Convert.ToString(Session["idenvalidar"]), Request["idenvalidar2"], 1);

                idenvalidar.Value = System.Convert.ToString(Session["idenvalidar"]);

            }
            catch (Exception ex) {

                Response.Redirect(Application["PaginaError"] + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(ex.Message, ""));

            }
            try {
                // Copies the session ID into adaptador, which becomes @Identificador in the
                // workstation lookup further down.
                Session["adaptador"] = Session["IDSession"];
                adaptador.Value = System.Convert.ToString(Session["adaptador"]);
            }
            catch (Exception ex) {
                Response.Redirect(Application["PaginaError"] + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(ex.Message, ""));
            }
            SqlCommand Comando;
            SqlConnection Conexion = null;
            Comando = new SqlCommand();
            SqlDataReader Registro = null;
            string sqlBusca = "";
            string Base_Datos = System.Convert.ToString(Application["Conexion"]);
            // With no series chosen, the return URL is saved and the user is sent to series
            // selection. Response.Redirect(string) ends the response, so nothing below runs in
            // that case.
            if (System.Convert.ToString(Session["NumSerie1"]) == "") {
                Session["Regresar"] = "/privivan/facturacion/factura_deposito/factura_deposito.aspx?opcion=2&NumEmpresa=" + Request["NumEmpresa"];
                Response.Redirect("/privivan/facturacion/selecciona_serie.aspx?Opcion=75");
            }
            // Session["NumSerie2"] set to "1" enables the change-series button; any other value
            // hides it.
            if (System.Convert.ToString(Session["NumSerie2"]) == "1") {
                BtnCambiarSerie.Visible = true;
            }
            else {
                BtnCambiarSerie.Visible = false;
            }
            // The company number comes straight from the query string and is later the @NumEmpresa
            // parameter of the company query.
            CNumEmpresa.Text = Request["NumEmpresa"];
            try {
                Conexion = new SqlConnection(Base_Datos);
                Conexion.Open();
                Comando.Connection = Conexion;
            }
            catch (Exception ex) {
                Response.Redirect(Application["PaginaError"] + "?back=-1&err=0&ref=Base Datos: " + Application["BD"] + ", Servidor: " + Application["Servidor"] + "&error=" + Codificar.QuitarCambioDeLinea(ex.Message, ""));

            }
            ClassSelvoto Clase = new ClassSelvoto();

            // Permission 75 gates the whole page. Code 0 goes to the error page, -1 means no
            // privilege, 2 means the user is suspended, and 1 fills in the user's nickname and
            // number. The number becomes @NumUsuario when the invoice is written.
            switch (Clase.Permiso(System.Convert.ToString(Application["Conexion"]), System.Convert.ToString(Session["idenvalidar"]), 75)) {
                case 0:
                    Response.Redirect(Application["PaginaError"] + "?back=-1&err=0&ref=Base Datos: " + Application["BD"] + ", Servidor: " + Application["Servidor"] + "&error=" + Codificar.QuitarCambioDeLinea(Information.Err().Description, ""));
                    break;
                case -1:
                    Session["mensaje1"] = "Usuario no tiene Privilegios";
                    Session["mensaje2"] = "Privilegio Denegado: Factura Deposito";
                    Session["mensaje3"] = "Opcion: Facturacion Debito";
                    Session["mensaje4"] = "";

                    Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1");
                    break;
                case 1:
                    LUsuario.Text = Clase.SobreNombre;
                    CNumUsuario.Text = System.Convert.ToString(Clase.NumUsuario);

                    break;
                case 2:
                    Session["mensaje1"] = "Usuario Suspendido";
                    Session["mensaje2"] = "Pongase en Contacto con";
                    Session["mensaje3"] = "el Administrador del Sistema";
                    Session["mensaje4"] = "";
                    Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1");
                    break;
            }
            // Permission 103 decides whether the emission date can be edited. Only codes 0, -1 and
            // 1 are handled, so any other result leaves Session["Opcion103"] as an earlier request
            // set it.
            switch (Clase.Permiso(System.Convert.ToString(Application["Conexion"]), System.Convert.ToString(Session["idenvalidar"]), 103)) {
                case 0:
                    Response.Redirect(Application["PaginaError"] + "?back=-1&err=0&ref=Base Datos: " + Application["BD"] + ", Servidor: " + Application["Servidor"] + "&error=" + Codificar.QuitarCambioDeLinea(Information.Err().Description, ""));
                    break;
                case -1:
                    Session["Opcion103"] = "0";
                    break;
                case 1:
                    Session["Opcion103"] = "1";
                    break;
            }
            // Loads the series chosen in session. The folio shown here is only for display,
            // because RealizarFactura reads it again under lock.
            sqlBusca = "Select \tNumSerie, Descripcion, NumFacturaSerie, SerieElectronica From TSeriesFact " + "Where NumSerie = @NumSerie";
            try {
                Comando.CommandTimeout = Variables.TimeOutCommand;
                Comando.CommandText = sqlBusca;
                Comando.Parameters.Clear();
                Comando.Parameters.AddWithValue("@NumSerie", Session["NumSerie1"] ?? DBNull.Value);
                Registro = Comando.ExecuteReader();
                // Read's result isn't checked. If there is no row, the indexer throws, and the
                // catch sends the user back to series selection.
                Registro.Read();
                CNumFactura.Text = Registro["NumFacturaSerie"].ToString();
                CNumSerie.Text = Registro["NumSerie"].ToString();
                CDescripcionSerie.Text = Registro["Descripcion"].ToString();

                // Builds the displayed invoice number from the series description followed by the
                // folio, so description A with folio 120 shows A120.
                LNumFactura.Text = Registro["Descripcion"] + Registro["NumFacturaSerie"].ToString();
                // Compares SerieElectronica with 1 using Visual Basic object comparison. Only
                // electronic series show the output control and apply the date rule below.
                if (Operators.ConditionalCompareObjectEqual(Registro["SerieElectronica"], 1, false)) {
                    controlFacturacionElectronica.Visible = true;
                    if (System.Convert.ToString(Session["Opcion103"]) == "1") {
                        CFechaEmision.Visible = true;
                        LFechaEmision.Visible = true;
                    }
                    else {
                        CFechaEmision.Visible = false;
                        LFechaEmision.Visible = false;
                        // Without permission 103 the date field is hidden and pinned to today. The
                        // value also goes into Session["FechaEmision"], which the first-request
                        // code reads back.
                        Session["FechaEmision"] = Strings.FormatDateTime(DateAndTime.Now, DateFormat.ShortDate);
                        CFechaEmision.Value = Strings.FormatDateTime(DateAndTime.Now, DateFormat.ShortDate);
                    }
                }
                else {
                    controlFacturacionElectronica.Visible = false;
                }
                Registro.Close();
            }
            catch (Exception ex) {
                Session["Regresar"] = "/privivan/facturacion/factura_deposito/factura_deposito.aspx?opcion=2&NumEmpresa=" + Request["NumEmpresa"];
                Response.Redirect("/privivan/facturacion/selecciona_serie.aspx");
            }
            try {
                // Finds this workstation's number by the session ID copied into adaptador. Any
                // failure is ignored, and CNumEs then keeps whatever it held before.
                sqlBusca = "Select NumEs From TEstacionesTrabajo " + "Where Identificador = @Identificador";
                Comando.CommandTimeout = Variables.TimeOutCommand;
                Comando.CommandText = sqlBusca;
                Comando.Parameters.Clear();
                Comando.Parameters.AddWithValue("@Identificador", Session["adaptador"] ?? DBNull.Value);
                Registro = Comando.ExecuteReader();
                Registro.Read();
                CNumEs.Text = Registro["NumEs"].ToString();
                Registro.Close();
            }
            catch (Exception ex) {
            }
            // The remaining loads run only on the first request. On postbacks the lists and fields
            // keep their state from the earlier request.
            if (!IsPostBack) {
                controlFacturacionElectronica.Cambiar(false);
                // Client-side click script that relabels the button and turns it red while the
                // postback is in progress.
                BtnAceptar.Attributes.Add("onclick", "javascript:this.value='ESPERE.....';this.style.backgroundColor='red';");
                Session["RealizandoFactura"] = "NO";
                SqlDataAdapter AdaptadorDatos = null;
                DataSet Datos = new DataSet();
                try {
                    // Binds all payment types: Descripcion is shown and TipoPago is the value.
                    // CambioTipoPago later reads both, the text for the cash test and the value
                    // for the comment lookup.
                    sqlBusca = "Select * From TTPago";
                    AdaptadorDatos = new SqlDataAdapter(sqlBusca, Conexion);
                    AdaptadorDatos.Fill(Datos, "TTPago");
                    CTipoPago.DataTextField = "Descripcion";
                    CTipoPago.DataValueField = "TipoPago";
                    CTipoPago.DataSource = Datos.Tables["TTPago"].DefaultView;
                    CTipoPago.DataBind();
                }
                catch (Exception ex) {
                    Response.Redirect(Application["PaginaError"] + "?back=-1&err=68&error=" + Codificar.QuitarCambioDeLinea(ex.Message, sqlBusca));
                }
                try {
                    // Each value is Str(Producto), then the key column, then the price with 2
                    // decimals, then the IEPS with 4 decimals, joined by '#'. For example, price
                    // 21.5 and IEPS 0.35 give fields 2 and 3 as "     21.50" and "    0.3500". The
                    // key column must contain no '#', or the indexes read in RealizarFactura
                    // shift.
                    sqlBusca = "Select Producto = Str(Producto)+'#'+ClavePemex+'#'+Str(PrecioFact, 10, 2)+'#'+Str(IEPSFact, 10, 4), Descripcion From TProductos Where Producto > 0 and Tipo = 1 Order By Producto";
                    // Reuses the adapter and its open connection, swapping only the command text,
                    // and fills a second table in the same DataSet.
                    AdaptadorDatos.SelectCommand.CommandText = sqlBusca;
                    AdaptadorDatos.Fill(Datos, "TProductos");
                    CProducto.DataTextField = "Descripcion";
                    CProducto.DataValueField = "Producto";
                    CProducto.DataSource = Datos.Tables["TProductos"].DefaultView;
                    CProducto.DataBind();
                }
                catch (Exception ex) {
                    Response.Redirect(Application["PaginaError"] + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(ex.Message, sqlBusca));
                }
                try {
                    // Comment number 1, if present and not cancelled, becomes the default
                    // additional information. Any failure here is ignored.
                    sqlBusca = "Select Comentario From TComentarios Where NumComentario = 1 and Cancelado = 0";
                    Comando.CommandTimeout = Variables.TimeOutCommand;
                    Comando.CommandText = sqlBusca;
                    Comando.Parameters.Clear();
                    Registro = Comando.ExecuteReader();
                    Registro.Read();
                    CInfoAdicional.Text = Registro["Comentario"].ToString();
                }
                catch (Exception ex) {

                }
                finally {
                    Registro.Close();
                }
                try {
                    // Loads the company. Direccion joins the trimmed street and colonia with the
                    // city and the state's description taken from TEstados.
                    sqlBusca = "Select\tNumEmpresa, RazonSocial, Siglas, RFC, FechaUltFact, TipoPagoDefault, NumCtaPagoDefault, " + " Direccion=LTrim(RTrim(Direccion))+' '+LTrim(RTrim(Colonia))+', '+Ciudad+' '+(Select Descripcion From TEstados Where Estado = TEmpresas.Estado) From TEmpresas " + "Where NumEmpresa = @NumEmpresa";
                    Comando.CommandTimeout = Variables.TimeOutCommand;
                    Comando.CommandText = sqlBusca;
                    Comando.Parameters.Clear();
                    Comando.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text);
                    Registro = Comando.ExecuteReader();
                    Registro.Read();
                    CNumEmpresa.Text = Registro["NumEmpresa"].ToString();
                    LRazonSocial.Text = Registro["RazonSocial"].ToString();
                    LSiglas.Text = Registro["Siglas"].ToString();
                    LRFC.Text = Registro["RFC"].ToString();
                    LDireccion.Text = Registro["Direccion"].ToString();
                    txtNumCtaPago.Text = Strings.Trim(Registro["NumCtaPagoDefault"].ToString());
                    // Selects the company's default payment type. CambioTipoPago then shows or
                    // hides the account field and loads the comment format for that type.
                    CTipoPago.SelectedIndex = CTipoPago.Items.IndexOf(CTipoPago.Items.FindByValue(Registro["TipoPagoDefault"].ToString()));
                    CambioTipoPago();
                    // Uses the date pinned in session when there is one (set above for electronic
                    // series without permission 103); otherwise it uses today.
                    if (System.Convert.ToString(Session["FechaEmision"]) == "") {
                        CFechaEmision.Value = Strings.FormatDateTime(DateAndTime.Now, DateFormat.ShortDate);
                    }
                    else {
                        CFechaEmision.Value = Session["FechaEmision"].ToString();
                    }
                }
                catch (Exception ex) {
                    Response.Redirect(Application["PaginaError"] + "?back=-1&err=160&ref=" + CNumEmpresa.Text + "&error=" + Codificar.QuitarCambioDeLinea(ex.Message, sqlBusca));

                }
                finally {
                    Registro.Close();
                }
                // Puts the initial focus on the amount field.
                Javascript.SetFocusControl("CMonto", Page);
                REFechaEmision.ValueToCompare = Fechas.FechaFacturacionInicial(-1);
                REFechaEmision2.ValueToCompare = Strings.FormatDateTime(DateAndTime.Now, DateFormat.ShortDate);
            }
            // Closes the connection on every request, after both the shared reads and the
            // first-request reads have finished.
            Conexion.Close();
            Conexion = null;

            // Recomputes the IVA rate on every request for the current emission date. A negative
            // rate means the lookup failed and sends the user to the error page.
            CIVA.Text = Facturas.DameIVA(System.Convert.ToString(Application["Conexion"]), System.Convert.ToDateTime(CFechaEmision.Value)).ToString();
            if (Conversions.ToInteger(CIVA.Text) < 0) {
                Response.Redirect(Application["PaginaError"] + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea("No se pudo obtener el valor del IVA", ""));
            }

        }

        /// <summary>
        /// The comment field must hold as many comma-separated values as the payment method's
        /// format label. For example, a label "Banco,Referencia" needs two values, so "X" alone
        /// (one value) raises the alert instead of invoicing. An empty label still counts as one
        /// value, because Split returns one empty element.
        /// </summary>
        private void BtnAceptar_Click(object sender, EventArgs e) {
            string[] InfoAdicional = CInfoAdicional.Text.Split(",".ToCharArray());
            string[] Comentarios = lblComentariosMetodoPago.Text.Split(",".ToCharArray());

            if (InfoAdicional.Length == Comentarios.Length) {
                RealizarFactura();
            } 
            else {
                lblComentariosMetodoPago.ForeColor = System.Drawing.Color.Red;
                var mensaje = "Complete la informacion en el campo Comentarios, en el formato especificado bajo el mismo campo\\n\\n"
                            + lblComentariosMetodoPago.Text + ", el formato especificado utiliza " 
                            + Comentarios.Length.ToString() + " valores y se han especificado "
                            + InfoAdicional.Length.ToString();
                Mensaje.alert(mensaje);
            }
        }

        private void RealizarFactura() {
            string ArchivoFac;
            string NombreArchivoFacturaElectronica;

            SqlCommand Comando;
            SqlConnection Conexion = null;
            Comando = new SqlCommand();
            int tipoImpresoraDestinoFacturas;
            bool EnviarCorreo;
            string CarpetaEnFE_PDF, NombreArchivoPDF;

            string sql, Base_Datos;
            SqlTransaction Transaccion = null;
            sql = "";
            Base_Datos = System.Convert.ToString(Application["Conexion"]);
            try {
                Conexion = new SqlConnection(Base_Datos);
                Conexion.Open();
                // The transaction is attached to the command before any statement runs, so the
                // default-payment update, the folio lock and the invoice rows commit or roll back
                // together.
                Transaccion = Conexion.BeginTransaction();
                Comando.Connection = Conexion;
                Comando.Transaction = Transaccion;
            }
            catch (Exception ex) {
                Response.Redirect(Application["PaginaError"] + "?back=-1&err=0&ref=Base Datos: " + Application["BD"] + ", Servidor: " + Application["Servidor"] + "&error=" + Codificar.QuitarCambioDeLinea(ex.Message, ""));
            }
            try {
                // Stores the chosen payment type and account as the company's new defaults. The
                // next load of this page preselects them.
                sql = "Update TEmpresas Set " + "TipoPagoDefault = @TipoPago, " + "NumCtaPagoDefault = @NumCtaPago " + "Where NumEmpresa = @NumEmpresa";
                // These three parameters stay in the collection. The product batch and the
                // FacturaDebito call both reference @NumEmpresa and @TipoPago, and the optional
                // account update uses @NumCtaPago, so clearing the parameters would break those
                // statements.
                Comando.Parameters.AddWithValue("@TipoPago", CTipoPago.SelectedItem.Value.ToString());
                Comando.Parameters.AddWithValue("@NumCtaPago", txtNumCtaPago.Text.Trim());
                Comando.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text);
                Comando.CommandTimeout = Variables.TimeOutCommand;
                Comando.CommandText = sql;
                Comando.ExecuteNonQuery();
            }
            catch (Exception ex) {
                Transaccion.Rollback();
                Response.Redirect(Application["PaginaError"] + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(ex.Message, sql));
            }
            // Lee el folio vigente de la serie y lo bloquea hasta el fin de la transaccion
            try {
                sql = "Select NumFacturaSerie From TSeriesFact With (UpdLock, RowLock) Where NumSerie = @NumSerieBloqueo";
                Comando.Parameters.AddWithValue("@NumSerieBloqueo", CNumSerie.Text);
                Comando.CommandTimeout = Variables.TimeOutCommand;
                Comando.CommandText = sql;
                // Another request may have used the folio shown at load time, so CNumFactura is
                // refreshed here from the locked row before it becomes @NumFactura.
                CNumFactura.Text = Comando.ExecuteScalar().ToString();
            }
            catch (Exception ex) {
                Transaccion.Rollback();
                Response.Redirect(Application["PaginaError"] + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(ex.Message, sql));
            }
            // Recomputes IVA for the posted emission date, which may differ from the one used when
            // the page was loaded.
            CIVA.Text = Facturas.DameIVA(System.Convert.ToString(Application["Conexion"]), System.Convert.ToDateTime(CFechaEmision.Value)).ToString();
            if (Conversions.ToInteger(CIVA.Text) < 0) {
                Response.Redirect(Application["PaginaError"] + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea("No se pudo obtener el valor del IVA", ""));
            }
            // ChkUsarProducto decides the path. A visible product list means the amounts are
            // derived and the rows are written here; otherwise the typed concept goes to the
            // stored procedure.
            if (CProducto.Visible) {
                // Splits the product value on '#'. Index 2 is the price and index 3 is the IEPS
                // per unit, with their padding spaces still present.
                var DatosProducto = Strings.Split(CProducto.SelectedItem.Value.ToString(), "#", -1, Microsoft.VisualBasic.CompareMethod.Binary);
                double Precio = System.Convert.ToDouble(DatosProducto[2]);
                double IEPS = System.Convert.ToDouble(DatosProducto[3]);
                double Volumen = Conversions.ToDouble(CMonto.Text) / Precio;
                string Producto = CProducto.SelectedItem.Text;
                double CalculoIEPS = Volumen * IEPS;
                // The amount is treated as gross. Volume is amount / price, IEPS is volume × IEPS
                // per unit, and IVA is taken out of the remainder. For example, amount 1000, price
                // 20, IEPS 0.5 and rate 16 give volume 50, IEPS 25 and IVA (1000 − 25) / 1.16 ×
                // 0.16 ≈ 134.48.
                double IVA = (Conversions.ToDouble(CMonto.Text) - CalculoIEPS) / (1 + Conversions.ToDouble(CIVA.Text) / 100) * (System.Convert.ToDouble(CIVA.Text) / 100);

                // The concept becomes the volume with 2 decimals, the product name, the price in
                // parentheses and the amount. Both currency values use the current culture's
                // format.
                CConcepto.Text = Strings.FormatNumber(Volumen, 2) + " " + Producto.Trim() + "(" + Strings.FormatCurrency(Precio, 2) + ") " + Strings.FormatCurrency(CMonto.Text, 2);
                // Actualiza la compania poniendo su nuevo saldo
                try {
                    // One batch inside the transaction. It inserts a movement of type 7 carrying
                    // the previous and new balance, and an invoice already paid in full, with
                    // MontoPagado equal to the amount, TipoFactura 1 and the pay date set to now.
                    // It also inserts one article row with volume, IEPS and IVA, stores the new
                    // balance and advances the series folio to @NumFactura + 1. Set Dateformat dmy
                    // makes the date string read day-first.
                    sql = "Set Dateformat dmy " + "Declare @SaldoAnt float, @Saldo float " + "Select @SaldoAnt = Saldo From TEmpresas Where NumEmpresa = @NumEmpresa " + "Set @Saldo = @SaldoAnt + @Monto " + "Insert Into TMovs (NumEs, NumEmpresa, NumDespachador, NumUsuario, TipoMov, Descripcion, SaldoAnt, Saldo, Monto, Producto, Volumen, NumFactura, NumSerie) " + "\t Values(@NumEs, @NumEmpresa, 0, @NumUsuario, 7, 'Pago F '+Str(@NumFactura,8), @SaldoAnt, @Saldo, @Monto, 0, 0, @NumFactura, @NumSerie) " + "Insert Into TFacturas (NumFactura, NumEmpresa, Fecha_Emision, Concepto, NumUsuario, Monto, MontoPagado, TipoPago, InfoAdicional, NumSerie, TipoFactura, Fecha_Pago) " + "\t Values(@NumFactura, @NumEmpresa, @FechaEmision, " + "@Concepto, @NumUsuario, @Monto, @Monto, @TipoPago, @InfoAdicional, @NumSerie, 1, GetDate()) " + "Insert Into TArticulosFactura (NumFactura, NumSerie, Volumen, Descripcion, Precio, Monto, IEPS, TotalIEPS, TotalIVA) " + "    Values (@NumFactura, @NumSerie, @Volumen, @Producto, @Precio, @Monto, @IEPS, @CalculoIEPS, @IVA) " + " Update TEmpresas set Saldo = @Saldo Where NumEmpresa = @NumEmpresa"
                            + " Update TSeriesFact Set NumFacturaSerie = @NumFactura + 1 Where NumSerie = @NumSerie"
                            + " Update TEmpresas Set FechaUltFact = GetDate() Where NumEmpresa = @NumEmpresa";
                    // The account number is saved on the invoice only when its field is visible,
                    // meaning a non-cash type, and the trimmed text has at least 4 characters.
                    // @NumCtaPago was added in the first step.
                    if (txtNumCtaPago.Visible & txtNumCtaPago.Text.Trim().Length >= 4) {
                        sql += " Update TFacturas Set NumCtaPago = @NumCtaPago Where NumFactura = @NumFactura and NumSerie = @NumSerie";
                    }
                    // The amount and the numbers go in as strings, so SQL Server converts them to
                    // the column types.
                    Comando.Parameters.AddWithValue("@Monto", CMonto.Text);
                    Comando.Parameters.AddWithValue("@NumEs", CNumEs.Text);
                    Comando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text);
                    Comando.Parameters.AddWithValue("@NumFactura", CNumFactura.Text);
                    Comando.Parameters.AddWithValue("@NumSerie", CNumSerie.Text);
                    Comando.Parameters.AddWithValue("@FechaEmision", CFechaEmision.Value ?? "");
                    Comando.Parameters.AddWithValue("@Concepto", CConcepto.Text);
                    // Only the first 255 characters of the additional information are stored.
                    Comando.Parameters.AddWithValue("@InfoAdicional", Strings.Left(CInfoAdicional.Text, 255));
                    Comando.Parameters.AddWithValue("@Volumen", Volumen);
                    Comando.Parameters.AddWithValue("@Producto", Strings.Trim(Producto));
                    Comando.Parameters.AddWithValue("@Precio", Precio);
                    Comando.Parameters.AddWithValue("@IEPS", IEPS);
                    Comando.Parameters.AddWithValue("@CalculoIEPS", CalculoIEPS);
                    Comando.Parameters.AddWithValue("@IVA", IVA);
                    Comando.CommandTimeout = Variables.TimeOutCommand;
                    Comando.CommandText = sql;
                    Comando.ExecuteNonQuery();
                }
                catch (Exception ex) {
                    Transaccion.Rollback();
                    Response.Redirect(Application["PaginaError"] + "?back=-1&err=131&error=" + Codificar.QuitarCambioDeLinea(ex.Message, sql));
                }
            }
            else {
                try {
                    // Non-product path: the FacturaDebito procedure receives the typed concept and
                    // the same numbers. The optional account update is appended under the same
                    // rule as in the product path.
                    sql = "Set DateFormat dmy " + "Exec FacturaDebito @NumEs, @NumEmpresa, @NumUsuario, @FechaEmision, @NumSerie, @NumFactura, @Monto, @Concepto, @TipoPago, @InfoAdicional";
                    if (txtNumCtaPago.Visible & txtNumCtaPago.Text.Trim().Length >= 4) {
                        sql += " Update TFacturas Set NumCtaPago = @NumCtaPago Where NumFactura = @NumFactura and NumSerie = @NumSerie";
                    }
                    Comando.Parameters.AddWithValue("@NumEs", CNumEs.Text);
                    Comando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text);
                    Comando.Parameters.AddWithValue("@FechaEmision", CFechaEmision.Value ?? "");
                    Comando.Parameters.AddWithValue("@NumSerie", CNumSerie.Text);
                    Comando.Parameters.AddWithValue("@NumFactura", CNumFactura.Text);
                    Comando.Parameters.AddWithValue("@Monto", CMonto.Text);
                    Comando.Parameters.AddWithValue("@Concepto", CConcepto.Text);
                    Comando.Parameters.AddWithValue("@InfoAdicional", Strings.Left(CInfoAdicional.Text, 255));
                    Comando.CommandTimeout = Variables.TimeOutCommand;
                    Comando.CommandText = sql;
                    Comando.ExecuteNonQuery();
                }
                catch (Exception ex) {
                    Transaccion.Rollback();
                    Response.Redirect(Application["PaginaError"] + "?back=-1&err=120&error=" + Codificar.QuitarCambioDeLinea(ex.Message, sql));
                }
            }
            try {
                // If the commit fails, the transaction is rolled back and the user goes to the
                // error page. The finally block closes the connection either way.
                Transaccion.Commit();
            }
            catch (Exception ex) {
                Transaccion.Rollback();
                Response.Redirect(Application["PaginaError"] + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(ex.Message, sql));
            }
            finally {
                Conexion.Close();
                Conexion = null;
            }
            ArchivoFac = "";
            NombreArchivoFacturaElectronica = "";
            // The PDF folder name is the emission year followed by the month padded to two digits,
            // so month 3 ends in 03.
            CarpetaEnFE_PDF = string.Format("{0}{1}", Convert.ToDateTime(CFechaEmision.Value).Year.ToString(), Convert.ToDateTime(CFechaEmision.Value).Month.ToString().PadLeft(2, '0'));
            // Output choice from the electronic invoicing control: 2 turns on email delivery, and
            // 3 later blanks the file name passed on.
            tipoImpresoraDestinoFacturas = controlFacturacionElectronica.DameValor();
            if (tipoImpresoraDestinoFacturas == 2) {
                EnviarCorreo = true;
            }
            else {
                EnviarCorreo = false;
            }
            // Prints the committed invoice using its final folio, series, IVA rate and emission
            // date. The result is a code string that the switch below interprets.
            string Factura = Facturas.ImprimirFactura(Base_Datos, Conversions.ToInteger(CNumFactura.Text), Conversions.ToInteger(CNumSerie.Text), Convert.ToDouble(CIVA.Text), Convert.ToDateTime(CFechaEmision.Value), true, System.Convert.ToString(Application["BD_FEC"]), EnviarCorreo, false);

            try {
                // Code "0" or "1" means printing failed and sends the user to the error page. Any
                // other result is invoice text, which is written to the series' text file.
                switch (Factura) {
                    case "0":
                        Response.Redirect(Application["PaginaError"] + "?back=-1&err=0&ref=Base Datos: " + Application["BD"] + ", Servidor: " + Application["Servidor"] + "&error=" + Codificar.QuitarCambioDeLinea(Information.Err().Description, ""));
                        break;
                    case "1":
                        Response.Redirect(Application["PaginaError"] + "?back=-1&err=911&ref=en el select case&error=" + Codificar.QuitarCambioDeLinea(Information.Err().Description, sql));
                        break;
                    default:
                        // The text file is named F followed by the trimmed series description,
                        // inside the configured invoices folder.
                        ArchivoFac = Server.MapPath(Application["FolderFacturas"] + "F" + Strings.Trim(CDescripcionSerie.Text) + ".txt");
                        // A result starting with 00 carries the electronic file name after those
                        // two characters, so "00abc.pdf" yields "abc.pdf".
                        if (Strings.Left(Factura, 2) == "00") {
                            NombreArchivoFacturaElectronica = Strings.Right(Factura, Factura.Length - 2);
                        }
                        // A result starting with 01 or MENSAJE becomes a message. The text from
                        // the third character on is prefixed with "MENSAJE ".
                        if (Strings.Left(Factura, 2) == "01" | Strings.Left(Factura, 7) == "MENSAJE") {
                            NombreArchivoFacturaElectronica = "MENSAJE " + Strings.Right(Factura, Factura.Length - 2);
                        }

                        Facturas.GenerarArchivoFactura(ArchivoFac, Strings.Trim(CDescripcionSerie.Text), Factura, Request.ServerVariables["REMOTE_ADDR"]);

                        break;
                }
            }
            catch (Exception ex) {
                Response.Redirect(Application["PaginaError"] + "?back=-1&err=911&error=" + Codificar.QuitarCambioDeLinea(ex.Message, sql));
            }
            // Output type 3 drops the file name, so the listing page receives it empty.
            if (tipoImpresoraDestinoFacturas == 3) {
                NombreArchivoFacturaElectronica = "";
            }
            // Returns to the company listing with the PDF folder, the file name or message, and
            // the identifier.
            Response.Redirect("/privivan/facturacion/listar_empresas_factura.aspx?CarpetaEnFE_PDF=" + CarpetaEnFE_PDF + "&NombreArchivoFacturaElectronica=" + NombreArchivoFacturaElectronica + "&opcion=2&idenvalidar=" + idenvalidar.Value);
        }
        /// <summary>
        /// Leaves without writing anything and returns to the company listing with the current
        /// identifier.
        /// </summary>
        private void BtnCancelar_Click(object sender, EventArgs e) {
            Response.Redirect("/privivan/facturacion/listar_empresas_factura.aspx?opcion=2&idenvalidar=" + idenvalidar.Value);
        }
        /// <summary>
        /// Clears both series values so that this page, when loaded again, sends the user to series
        /// selection. The return URL is saved so that selection can come back here for the same
        /// company.
        /// </summary>
        private void BtnCambiarSerie_Click(object sender, EventArgs e) {
            Session["NumSerie1"] = "";
            Session["NumSerie2"] = "";
            Session["Regresar"] = "/privivan/facturacion/factura_deposito/factura_deposito.aspx?opcion=2&NumEmpresa=" + Request["NumEmpresa"];
            Response.Redirect("/privivan/facturacion/selecciona_serie.aspx");
        }

        /// <summary>
        /// Shows either the product list or the free-text concept, never both. RealizarFactura
        /// picks its path from CProducto.Visible.
        /// </summary>
        private void ChkUsarProducto_CheckedChanged(object sender, EventArgs e) {
            bool usarProducto = ChkUsarProducto.Checked;
            if (!usarProducto) {
                CProducto.Visible = false;
                CConcepto.Visible = true;
            }
            else if (usarProducto) {
                CProducto.Visible = true;
                CConcepto.Visible = false;
            }
        }

        /// <summary>
        /// Runs when the payment type selection changes on a postback.
        /// </summary>
        protected void CTipoPago_SelectedIndexChanged(object sender, EventArgs e) {
            CambioTipoPago();
        }


        /// <summary>
        /// Also called from Page_Load after the default payment type is selected, so the account
        /// field and the comment format match the type when the page first opens.
        /// </summary>
        protected void CambioTipoPago() {
            SqlCommand Comando;
            SqlConnection Conexion;
            SqlDataReader Registro;
            string sql, Base_Datos;

            string TipoPago = CTipoPago.SelectedItem.Text.Trim().ToUpper();
            // Cash hides and clears the account field. lblComentariosMetodoPago keeps its previous
            // text, and BtnAceptar_Click still counts its comma-separated values.
            if (TipoPago == "EFECTIVO") {
                lblNumCtaPago.Visible = false; txtNumCtaPago.Visible = false;
                txtNumCtaPago.Text = "";
            }
            else {
                lblNumCtaPago.Visible = true; txtNumCtaPago.Visible = true;
                Conexion = null;
                Comando = new SqlCommand();
                Registro = null;
                sql = "";
                Base_Datos = System.Convert.ToString(Application["Conexion"]);
                try {
                    Conexion = new SqlConnection(Base_Datos);
                    Conexion.Open();
                    Comando.Connection = Conexion;
                }
                catch (Exception ex) {
                    Response.Redirect(Application["PaginaError"] + "?back=-1&err=0&ref=Base Datos: " + Application["BD"] + ", Servidor: " + Application["Servidor"] + "&error=" + Codificar.QuitarCambioDeLinea(ex.Message, ""));
                }
                try {
                    // Loads the comment format for the selected type by its value. The label
                    // changes only when a row is found, and any query error is ignored.
                    sql = "Select Comentarios From TTPago Where Tipopago = @TipoPago";
                    Comando.Parameters.AddWithValue("@TipoPago", CTipoPago.SelectedItem.Value.ToString());
                    Comando.CommandTimeout = Variables.TimeOutCommand;
                    Comando.CommandText = sql;
                    Registro = Comando.ExecuteReader();
                    if ((Registro.Read())) {
                        lblComentariosMetodoPago.Text = Registro["Comentarios"].ToString().Trim();
                    }
                }
                catch (Exception ex) {
                }
                Conexion.Close();
            }
        }
    }
}
