/*
 * Builds and renders a page with one form: read-only labels around a text box for a manual amount
 * that must be filled in and parse as a number, a unit box, a drop-down, a print checkbox and two
 * buttons. The constructor sets the page path and builds the shared file dependency list once per
 * process. FrameworkInitialize then builds the control tree, which is the form and its twenty-five
 * children, added in a fixed order. Rendering runs through two delegates: __Render__control1
 * writes the outer document and refreshes Session["Kilometraje"] from the database, then renders
 * the form, whose delegate __Renderforma mixes literal markup with the form's children by
 * position. Both renderers read the session entries Empresa_Remoto, Depto_Remoto and Action, and
 * the application entries Conexion and ConexionAsp.
 */
namespace ASP {
    using System;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.Drawing;
    using System.Runtime.CompilerServices;
    using System.Web;
    using System.Web.SessionState;
    using System.Web.UI;
    using System.Web.UI.HtmlControls;
    using System.Web.UI.WebControls;
    using System.Web.UI.WebControls.WebParts;
    
    
    /// <summary>
    /// Implementing IHttpAsyncHandler lets the runtime serve requests through BeginProcessRequest
    /// and EndProcessRequest. IRequiresSessionState gives read-write session access, which
    /// __Render__control1 needs because it stores a value in Session["Kilometraje"] while
    /// rendering.
    /// </summary>
    [System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()]
    public class remoto_vehiculosremoto_presupuesto_vehiculo_remoto_aspx : privivan.presupuesto_vehiculo_remoto, System.Web.IHttpAsyncHandler, System.Web.SessionState.IRequiresSessionState {
        
        /// <summary>
        /// Static, so it is shared by every instance in the process. The first constructor call
        /// builds the dependency list and then sets this to true, and later instances skip that
        /// block.
        /// </summary>
        private static bool __initialized;
        
        /// <summary>
        /// The only value assigned in this class is null. FrameworkInitialize passes it to
        /// SetStringResourcePointer before the renderers call WriteUTF8ResourceString.
        /// </summary>
        private static object __stringResource;
        
        /// <summary>
        /// Holds the wrapped form of the eleven dependency paths. It is built once and added to
        /// every instance in FrameworkInitialize, so the framework tracks changes to those files
        /// for this page.
        /// </summary>
        private static object __fileDependencies;
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public remoto_vehiculosremoto_presupuesto_vehiculo_remoto_aspx() {
            string[] dependencies;
            // Set on every instance, not only the first, because it is per-instance page state.
            this.AppRelativeVirtualPath = "~/remoto/vehiculosremoto/presupuesto_vehiculo_remoto.aspx";
            if ((ASP.remoto_vehiculosremoto_presupuesto_vehiculo_remoto_aspx.__initialized == false)) {
                ASP.remoto_vehiculosremoto_presupuesto_vehiculo_remoto_aspx.__stringResource = null;
                // The array size must equal the number of paths assigned below (indexes 0 to 10).
                // Adding a path without growing the array throws IndexOutOfRangeException.
                dependencies = new string[11];
                dependencies[0] = "~/remoto/comunesremoto/arriba.asp";
                dependencies[1] = "~/remoto/comunesremoto/session_remoto.asp";
                dependencies[2] = "~/remoto/comunesremoto/session_remoto_depto.asp";
                dependencies[3] = "~/remoto/comunesremoto/menu_arriba.aspx";
                dependencies[4] = "~/remoto/selvoto_remoto.aspx.vb";
                dependencies[5] = "~/remoto/vehiculosremoto/presupuesto_vehiculo_remoto.aspx";
                dependencies[6] = "~/remoto/selvoto_remoto.aspx";
                dependencies[7] = "~/remoto/vehiculosremoto/presupuesto_vehiculo_remoto.aspx.vb";
                dependencies[8] = "~/remoto/comunesremoto/cuadro_mensaje.asp";
                dependencies[9] = "~/comunes/sql.aspx";
                dependencies[10] = "~/comunes/sql.aspx.vb";
                // The wrapped list is stored before the flag is set, so any instance that sees
                // __initialized as true also finds a built list.
                ASP.remoto_vehiculosremoto_presupuesto_vehiculo_remoto_aspx.__fileDependencies = this.GetWrappedFileDependencies(dependencies);
                ASP.remoto_vehiculosremoto_presupuesto_vehiculo_remoto_aspx.__initialized = true;
            }
            // ScriptTimeout is measured in seconds and is set on each construction of the page.
            this.Server.ScriptTimeout = 30000000;
            // AspCompatMode runs the page on a single-threaded apartment thread, which COM
            // components written for classic ASP expect.
            this.AspCompatMode = true;
        }
        
        /// <summary>
        /// Returning false turns off the automatic, name-based wiring of handlers such as
        /// Page_Load. Page events on this class run only if handlers are attached explicitly.
        /// </summary>
        protected override bool SupportAutoEvents {
            get {
                return false;
            }
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label __BuildControlTitulo() {
            System.Web.UI.WebControls.Label __ctrl;
            __ctrl = new System.Web.UI.WebControls.Label();
            Titulo = __ctrl;
            __ctrl.ApplyStyleSheetSkin(this);
            __ctrl.ID = "Titulo";
            System.Web.UI.IParserAccessor __parser = ((System.Web.UI.IParserAccessor)(__ctrl));
            // A Label that is given a single literal child takes that text as its Text. Setting
            // Text later on the page replaces this heading.
            __parser.AddParsedSubObject(new System.Web.UI.LiteralControl("Presupuesto Disponible a Vehiculos"));
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.TextBox __BuildControlCNumEmpresa() {
            System.Web.UI.WebControls.TextBox __ctrl;
            __ctrl = new System.Web.UI.WebControls.TextBox();
            CNumEmpresa = __ctrl;
            __ctrl.ApplyStyleSheetSkin(this);
            __ctrl.ID = "CNumEmpresa";
            // While Visible is false the text box writes no HTML at all, so its value reaches the
            // browser only if the page changes Visible.
            __ctrl.Visible = false;
            __ctrl.Columns = 1;
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.TextBox __BuildControlCNumVehiculo() {
            System.Web.UI.WebControls.TextBox __ctrl;
            __ctrl = new System.Web.UI.WebControls.TextBox();
            CNumVehiculo = __ctrl;
            __ctrl.ApplyStyleSheetSkin(this);
            __ctrl.ID = "CNumVehiculo";
            __ctrl.Visible = false;
            __ctrl.Columns = 1;
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.TextBox __BuildControlCTipoSaldo() {
            System.Web.UI.WebControls.TextBox __ctrl;
            __ctrl = new System.Web.UI.WebControls.TextBox();
            CTipoSaldo = __ctrl;
            __ctrl.ApplyStyleSheetSkin(this);
            __ctrl.ID = "CTipoSaldo";
            // Same hidden pattern as CNumEmpresa. The order of Columns and Visible here makes no
            // difference to the result.
            __ctrl.Columns = 1;
            __ctrl.Visible = false;
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.TextBox __BuildControlCNumDepto() {
            System.Web.UI.WebControls.TextBox __ctrl;
            __ctrl = new System.Web.UI.WebControls.TextBox();
            CNumDepto = __ctrl;
            __ctrl.ApplyStyleSheetSkin(this);
            __ctrl.ID = "CNumDepto";
            __ctrl.Columns = 1;
            __ctrl.Visible = false;
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label __BuildControlLUsuario() {
            System.Web.UI.WebControls.Label __ctrl;
            __ctrl = new System.Web.UI.WebControls.Label();
            LUsuario = __ctrl;
            __ctrl.ApplyStyleSheetSkin(this);
            __ctrl.ID = "LUsuario";
            // The class name must exist in the stylesheet linked in the page head. Otherwise the
            // label renders unstyled.
            __ctrl.CssClass = "Labels";
            System.Web.UI.IParserAccessor __parser = ((System.Web.UI.IParserAccessor)(__ctrl));
            // "REMOTO" is only the initial text. Any value the page sets replaces it for this
            // response.
            __parser.AddParsedSubObject(new System.Web.UI.LiteralControl("REMOTO"));
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label __BuildControlLIdentificador() {
            System.Web.UI.WebControls.Label __ctrl;
            __ctrl = new System.Web.UI.WebControls.Label();
            LIdentificador = __ctrl;
            __ctrl.ApplyStyleSheetSkin(this);
            __ctrl.ID = "LIdentificador";
            __ctrl.Font.Bold = true;
            // With view state off, the text is not carried across postbacks. It must be set again
            // on every request, or the label renders empty after a post.
            __ctrl.EnableViewState = false;
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label __BuildControlLEstadoOper() {
            System.Web.UI.WebControls.Label __ctrl;
            __ctrl = new System.Web.UI.WebControls.Label();
            LEstadoOper = __ctrl;
            __ctrl.ApplyStyleSheetSkin(this);
            __ctrl.ID = "LEstadoOper";
            __ctrl.Font.Bold = true;
            __ctrl.EnableViewState = false;
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label __BuildControlLDescripcion() {
            System.Web.UI.WebControls.Label __ctrl;
            __ctrl = new System.Web.UI.WebControls.Label();
            LDescripcion = __ctrl;
            __ctrl.ApplyStyleSheetSkin(this);
            __ctrl.ID = "LDescripcion";
            __ctrl.Font.Bold = true;
            __ctrl.EnableViewState = false;
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label __BuildControlLTipoSaldo() {
            System.Web.UI.WebControls.Label __ctrl;
            __ctrl = new System.Web.UI.WebControls.Label();
            LTipoSaldo = __ctrl;
            __ctrl.ApplyStyleSheetSkin(this);
            __ctrl.ID = "LTipoSaldo";
            __ctrl.Font.Bold = true;
            __ctrl.EnableViewState = false;
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label __BuildControlLPlacas() {
            System.Web.UI.WebControls.Label __ctrl;
            __ctrl = new System.Web.UI.WebControls.Label();
            LPlacas = __ctrl;
            __ctrl.ApplyStyleSheetSkin(this);
            __ctrl.ID = "LPlacas";
            // Unlike most of the labels beside it, this one keeps view state, so text set on the
            // first request survives postbacks.
            __ctrl.Font.Bold = true;
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label __BuildControlLPresupuesto() {
            System.Web.UI.WebControls.Label __ctrl;
            __ctrl = new System.Web.UI.WebControls.Label();
            LPresupuesto = __ctrl;
            __ctrl.ApplyStyleSheetSkin(this);
            __ctrl.ID = "LPresupuesto";
            __ctrl.Font.Bold = true;
            __ctrl.EnableViewState = false;
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label __BuildControlNoAplica() {
            System.Web.UI.WebControls.Label __ctrl;
            __ctrl = new System.Web.UI.WebControls.Label();
            NoAplica = __ctrl;
            __ctrl.ApplyStyleSheetSkin(this);
            __ctrl.ID = "NoAplica";
            // Starts hidden. Showing it puts the red text in the same table cell as LPresupuesto,
            // because __Renderforma renders both there.
            __ctrl.Visible = false;
            __ctrl.Font.Bold = true;
            __ctrl.ForeColor = System.Drawing.Color.Red;
            __ctrl.EnableViewState = false;
            System.Web.UI.IParserAccessor __parser = ((System.Web.UI.IParserAccessor)(__ctrl));
            __parser.AddParsedSubObject(new System.Web.UI.LiteralControl("No Aplica"));
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label __BuildControlLDepto() {
            System.Web.UI.WebControls.Label __ctrl;
            __ctrl = new System.Web.UI.WebControls.Label();
            LDepto = __ctrl;
            __ctrl.ApplyStyleSheetSkin(this);
            __ctrl.ID = "LDepto";
            __ctrl.Font.Bold = true;
            __ctrl.EnableViewState = false;
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label __BuildControlLCreditoMax() {
            System.Web.UI.WebControls.Label __ctrl;
            __ctrl = new System.Web.UI.WebControls.Label();
            LCreditoMax = __ctrl;
            __ctrl.ApplyStyleSheetSkin(this);
            __ctrl.ID = "LCreditoMax";
            __ctrl.Font.Bold = true;
            // Keeps view state, so a value assigned once persists through later posts of the form.
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label __BuildControlLDisponible1() {
            System.Web.UI.WebControls.Label __ctrl;
            __ctrl = new System.Web.UI.WebControls.Label();
            LDisponible1 = __ctrl;
            __ctrl.ApplyStyleSheetSkin(this);
            __ctrl.ID = "LDisponible1";
            // Plain label with no styling set here. It is rendered next to LCreditoMax, after a
            // stored markup slice.
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label __BuildControlLDisponible2() {
            System.Web.UI.WebControls.Label __ctrl;
            __ctrl = new System.Web.UI.WebControls.Label();
            LDisponible2 = __ctrl;
            __ctrl.ApplyStyleSheetSkin(this);
            __ctrl.ID = "LDisponible2";
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.TextBox __BuildControlCPresupuestoManual() {
            System.Web.UI.WebControls.TextBox __ctrl;
            __ctrl = new System.Web.UI.WebControls.TextBox();
            CPresupuestoManual = __ctrl;
            __ctrl.ApplyStyleSheetSkin(this);
            __ctrl.ID = "CPresupuestoManual";
            ((System.Web.UI.IAttributeAccessor)(__ctrl)).SetAttribute("style", "TEXT-ALIGN: right");
            __ctrl.Columns = 8;
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.TextBox __BuildControlLUnidadDeSaldo() {
            System.Web.UI.WebControls.TextBox __ctrl;
            __ctrl = new System.Web.UI.WebControls.TextBox();
            LUnidadDeSaldo = __ctrl;
            __ctrl.ApplyStyleSheetSkin(this);
            __ctrl.ID = "LUnidadDeSaldo";
            __ctrl.Columns = 1;
            // A read-only TextBox ignores the value posted back for it. Its text comes only from
            // server code and view state.
            __ctrl.ReadOnly = true;
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.DropDownList __BuildControlCUnidadDeSaldo() {
            System.Web.UI.WebControls.DropDownList __ctrl;
            __ctrl = new System.Web.UI.WebControls.DropDownList();
            CUnidadDeSaldo = __ctrl;
            __ctrl.ApplyStyleSheetSkin(this);
            // No items are added here. Any options must be filled in by the page before rendering,
            // or the list renders empty.
            __ctrl.ID = "CUnidadDeSaldo";
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.RequiredFieldValidator __BuildControlVCreditoMax() {
            System.Web.UI.WebControls.RequiredFieldValidator __ctrl;
            __ctrl = new System.Web.UI.WebControls.RequiredFieldValidator();
            VCreditoMax = __ctrl;
            __ctrl.ApplyStyleSheetSkin(this);
            __ctrl.ID = "VCreditoMax";
            // ControlToValidate matches by ID, so renaming CPresupuestoManual without updating
            // this string breaks validation at runtime.
            __ctrl.ControlToValidate = "CPresupuestoManual";
            __ctrl.ErrorMessage = "*";
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.RangeValidator __BuildControlRECreditoMax() {
            System.Web.UI.WebControls.RangeValidator __ctrl;
            __ctrl = new System.Web.UI.WebControls.RangeValidator();
            RECreditoMax = __ctrl;
            __ctrl.ApplyStyleSheetSkin(this);
            __ctrl.ID = "RECreditoMax";
            __ctrl.ControlToValidate = "CPresupuestoManual";
            __ctrl.ErrorMessage = "5600.99";
            // With Type set to Double, the input is parsed as a number before the range check.
            // Input such as "12,5x" fails, while "1500.50" passes. Empty input is not checked by a
            // RangeValidator, which is why VCreditoMax also guards the field.
            __ctrl.Type = System.Web.UI.WebControls.ValidationDataType.Double;
            // The bounds are strings parsed as Double, with a symmetric range around zero, so
            // negative amounts are accepted.
            __ctrl.MaximumValue = "922337203685477.5807";
            __ctrl.MinimumValue = "-922337203685477.5807";
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.CheckBox __BuildControlChkImprimir() {
            System.Web.UI.WebControls.CheckBox __ctrl;
            __ctrl = new System.Web.UI.WebControls.CheckBox();
            ChkImprimir = __ctrl;
            __ctrl.ApplyStyleSheetSkin(this);
            __ctrl.ID = "ChkImprimir";
            __ctrl.Text = "Imprimir Comprobante";
            // The checkbox renders ticked on the first request. After a post, its state follows
            // what the browser sends.
            __ctrl.Checked = true;
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Button __BuildControlBtnAceptar() {
            System.Web.UI.WebControls.Button __ctrl;
            __ctrl = new System.Web.UI.WebControls.Button();
            BtnAceptar = __ctrl;
            __ctrl.ApplyStyleSheetSkin(this);
            __ctrl.ID = "BtnAceptar";
            __ctrl.Text = "Aceptar";
            // Both buttons get the same 70-pixel width so they line up in the last row of the
            // form.
            __ctrl.Width = new System.Web.UI.WebControls.Unit(70, System.Web.UI.WebControls.UnitType.Pixel);
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Button __BuildControlBtnCancelar() {
            System.Web.UI.WebControls.Button __ctrl;
            __ctrl = new System.Web.UI.WebControls.Button();
            BtnCancelar = __ctrl;
            __ctrl.ApplyStyleSheetSkin(this);
            __ctrl.ID = "BtnCancelar";
            __ctrl.Text = "Cancelar";
            __ctrl.Width = new System.Web.UI.WebControls.Unit(70, System.Web.UI.WebControls.UnitType.Pixel);
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.HtmlControls.HtmlForm __BuildControlforma() {
            System.Web.UI.HtmlControls.HtmlForm __ctrl;
            System.Web.UI.WebControls.Label __ctrl1;
            System.Web.UI.WebControls.TextBox __ctrl2;
            System.Web.UI.WebControls.TextBox __ctrl3;
            System.Web.UI.WebControls.TextBox __ctrl4;
            System.Web.UI.WebControls.TextBox __ctrl5;
            System.Web.UI.WebControls.Label __ctrl6;
            System.Web.UI.WebControls.Label __ctrl7;
            System.Web.UI.WebControls.Label __ctrl8;
            System.Web.UI.WebControls.Label __ctrl9;
            System.Web.UI.WebControls.Label __ctrl10;
            System.Web.UI.WebControls.Label __ctrl11;
            System.Web.UI.WebControls.Label __ctrl12;
            System.Web.UI.WebControls.Label __ctrl13;
            System.Web.UI.WebControls.Label __ctrl14;
            System.Web.UI.WebControls.Label __ctrl15;
            System.Web.UI.WebControls.Label __ctrl16;
            System.Web.UI.WebControls.Label __ctrl17;
            System.Web.UI.WebControls.TextBox __ctrl18;
            System.Web.UI.WebControls.TextBox __ctrl19;
            System.Web.UI.WebControls.DropDownList __ctrl20;
            System.Web.UI.WebControls.RequiredFieldValidator __ctrl21;
            System.Web.UI.WebControls.RangeValidator __ctrl22;
            System.Web.UI.WebControls.CheckBox __ctrl23;
            System.Web.UI.WebControls.Button __ctrl24;
            System.Web.UI.WebControls.Button __ctrl25;
            __ctrl = new System.Web.UI.HtmlControls.HtmlForm();
            forma = __ctrl;
            __ctrl.ID = "forma";
            // The name "forma" is what the emitted scripts use through document.forma, for the
            // submit call and the focus call.
            __ctrl.Name = "forma";
            ((System.Web.UI.IAttributeAccessor)(__ctrl)).SetAttribute("onsubmit", "subm();");
            __ctrl1 = this.__BuildControlTitulo();
            System.Web.UI.IParserAccessor __parser = ((System.Web.UI.IParserAccessor)(__ctrl));
            __parser.AddParsedSubObject(__ctrl1);
            __ctrl2 = this.__BuildControlCNumEmpresa();
            __parser.AddParsedSubObject(__ctrl2);
            __ctrl3 = this.__BuildControlCNumVehiculo();
            __parser.AddParsedSubObject(__ctrl3);
            __ctrl4 = this.__BuildControlCTipoSaldo();
            __parser.AddParsedSubObject(__ctrl4);
            __ctrl5 = this.__BuildControlCNumDepto();
            __parser.AddParsedSubObject(__ctrl5);
            __ctrl6 = this.__BuildControlLUsuario();
            __parser.AddParsedSubObject(__ctrl6);
            __ctrl7 = this.__BuildControlLIdentificador();
            __parser.AddParsedSubObject(__ctrl7);
            __ctrl8 = this.__BuildControlLEstadoOper();
            __parser.AddParsedSubObject(__ctrl8);
            __ctrl9 = this.__BuildControlLDescripcion();
            __parser.AddParsedSubObject(__ctrl9);
            __ctrl10 = this.__BuildControlLTipoSaldo();
            __parser.AddParsedSubObject(__ctrl10);
            __ctrl11 = this.__BuildControlLPlacas();
            __parser.AddParsedSubObject(__ctrl11);
            __ctrl12 = this.__BuildControlLPresupuesto();
            __parser.AddParsedSubObject(__ctrl12);
            __ctrl13 = this.__BuildControlNoAplica();
            __parser.AddParsedSubObject(__ctrl13);
            __ctrl14 = this.__BuildControlLDepto();
            __parser.AddParsedSubObject(__ctrl14);
            __ctrl15 = this.__BuildControlLCreditoMax();
            __parser.AddParsedSubObject(__ctrl15);
            __ctrl16 = this.__BuildControlLDisponible1();
            __parser.AddParsedSubObject(__ctrl16);
            __ctrl17 = this.__BuildControlLDisponible2();
            __parser.AddParsedSubObject(__ctrl17);
            __ctrl18 = this.__BuildControlCPresupuestoManual();
            __parser.AddParsedSubObject(__ctrl18);
            __ctrl19 = this.__BuildControlLUnidadDeSaldo();
            __parser.AddParsedSubObject(__ctrl19);
            __ctrl20 = this.__BuildControlCUnidadDeSaldo();
            __parser.AddParsedSubObject(__ctrl20);
            __ctrl21 = this.__BuildControlVCreditoMax();
            __parser.AddParsedSubObject(__ctrl21);
            __ctrl22 = this.__BuildControlRECreditoMax();
            __parser.AddParsedSubObject(__ctrl22);
            __ctrl23 = this.__BuildControlChkImprimir();
            __parser.AddParsedSubObject(__ctrl23);
            __ctrl24 = this.__BuildControlBtnAceptar();
            __parser.AddParsedSubObject(__ctrl24);
            __ctrl25 = this.__BuildControlBtnCancelar();
            __parser.AddParsedSubObject(__ctrl25);
            // Replaces the form's default child rendering with __Renderforma, which receives this
            // form as parameterContainer.
            __ctrl.SetRenderMethodDelegate(new System.Web.UI.RenderMethod(this.__Renderforma));
            return __ctrl;
        }
        
        /// <summary>
        /// Writes the inner markup of the form. parameterContainer is the form, and Controls[i]
        /// follows the add order in __BuildControlforma: 0 Titulo, 1 to 4 the hidden text boxes, 5
        /// to 16 the labels, 17 CPresupuestoManual, 18 LUnidadDeSaldo, 19 CUnidadDeSaldo, 20 and 21
        /// the validators, 22 ChkImprimir, 23 BtnAceptar and 24 BtnCancelar.
        /// </summary>
        private void __Renderforma(System.Web.UI.HtmlTextWriter __w, System.Web.UI.Control parameterContainer) {
            __w.Write("\r\n\t\t\t");
            // Writes the incoming CRFC and CCodAccesoRem values back as hidden inputs, so they are
            // posted again with the form. Attribute encoding keeps a quote in a value from ending
            // the attribute. Request[...] searches the query string, then the form, cookies and
            // server variables.
            __w.Write("<input type=\"hidden\" name=\"CRFC\" value=\"");
            __w.Write(System.Web.HttpUtility.HtmlAttributeEncode(this.Request["CRFC"]));
            __w.Write("\"> <input type=\"hidden\" name=\"CCodAccesoRem\" value=\"");
            __w.Write(System.Web.HttpUtility.HtmlAttributeEncode(this.Request["CCodAccesoRem"]));
            __w.Write("\">\r\n");
            // Uses Visual Basic late-bound comparison, where a missing session entry (null) counts
            // as zero. An absent or non-positive Empresa_Remoto therefore takes this branch, which
            // writes the stored markup from offset 0 for 687 bytes, then Session["Action"], then
            // the closing script text.
            if ((Microsoft.VisualBasic.CompilerServices.Operators.ConditionalCompareObjectLessEqual(this.Session["Empresa_Remoto"], 0, false) == true)) {
                this.WriteUTF8ResourceString(__w, 0, 687, true);
                __w.Write(this.Session["Action"]);
                __w.Write("&Bandera=1\"\r\n\t\tdocument.forma.submit();\r\n\t}\r\n\telse\r\n\t{\r\n\t\tlocation=\'/privivan" +
                        "/comunes/salir.asp\';\r\n\t}*/\r\n\t</script>\r\n");
            }
            // The department hidden inputs are handled the same way as CRFC and CCodAccesoRem, so
            // they also round-trip on each post.
            __w.Write("<input type=\"hidden\" name=\"CDepto\" value=\"");
            __w.Write(System.Web.HttpUtility.HtmlAttributeEncode(this.Request["CDepto"]));
            __w.Write("\"> <input type=\"hidden\" name=\"CCodAccesoRemDepto\" value=\"");
            __w.Write(System.Web.HttpUtility.HtmlAttributeEncode(this.Request["CCodAccesoRemDepto"]));
            __w.Write("\">\r\n");
            // An absent or non-positive Depto_Remoto emits a script that sets location to
            // movil_depto.aspx, so the browser navigates away as the page loads.
            if ((Microsoft.VisualBasic.CompilerServices.Operators.ConditionalCompareObjectLessEqual(this.Session["Depto_Remoto"], 0, false) == true)) {
                __w.Write("\r\n\t<script>\r\n\tlocation=\'/privivan/remoto/movil_depto.aspx\';\r\n\t/*\r\n\tvar usuario_con" +
                        "trasena = window.showModalDialog(\'/privivan/remoto/comunesremoto/validar_remoto" +
                        "_depto.asp?ConexionAsp=");
                // Doubles every backslash so the value survives inside a JavaScript string
                // literal. For example, Server=HOST\INST becomes Server=HOST\\INST. The arguments
                // 1 and -1 mean start at the first character and replace all occurrences, using
                // binary (case-sensitive) comparison.
                __w.Write(Microsoft.VisualBasic.Strings.Replace(System.Convert.ToString(this.Application["ConexionAsp"]), "\\", "\\\\", 1, -1, Microsoft.VisualBasic.CompareMethod.Binary));
                __w.Write("&NumEmpresa=");
                __w.Write(this.Session["Empresa_Remoto"]);
                // Continues the stored markup directly after the first slice: offset 687 with
                // length 563 ends at 1250, where the next slice starts.
                this.WriteUTF8ResourceString(__w, 687, 563, true);
                __w.Write(this.Session["Action"]);
                __w.Write("&Bandera=2\"\r\n\t\tdocument.forma.submit();\r\n\t}\r\n\telse\r\n\t{\r\n\t\talert(\"Necesari" +
                        "o Proporcionar los Datos\")\r\n\t\tlocation = \'/privivan/remoto/selvoto_remoto.aspx\';" +
                        "\r\n\t}*/\r\n\t</script>\r\n");
            }
            __w.Write("\r\n\t\t\t<table class=\"TablaPrincipal\" align=\"center\">\r\n\t\t\t\t<tr>\r\n\t\t\t\t\t<td al" +
                    "ign=\"middle\">");
            // Controls[0] is the Titulo label, centred as the page heading.
            parameterContainer.Controls[0].RenderControl(__w);
            __w.Write("</td>\r\n\t\t\t\t</tr>\r\n\t\t\t\t<tr>\r\n\t\t\t\t\t<td>\r\n\t\t\t\t\t\t<hr>\r\n\t\t\t\t\t\t&nbsp;&nb" +
                    "sp;&nbsp;\r\n\t\t\t\t\t\t");
            // Controls[1] to Controls[4] are the hidden text boxes. They write nothing while
            // Visible is false, so these calls add no output by default.
            parameterContainer.Controls[1].RenderControl(__w);
            parameterContainer.Controls[2].RenderControl(__w);
            parameterContainer.Controls[3].RenderControl(__w);
            __w.Write("\r\n\t\t\t\t\t\t");
            parameterContainer.Controls[4].RenderControl(__w);
            __w.Write("</td>\r\n\t\t\t\t<tr>\r\n\t\t\t\t\t<td>\r\n\t\t\t\t\t\t<table class=\"TablaSecAzul\" cellSpacin" +
                    "g=\"0\" align=\"center\">\r\n\t\t\t\t\t\t\t<tr bgColor=\"#000099\">\r\n\t\t\t\t\t\t\t\t<td>Datos Generales<" +
                    "/td>\r\n\t\t\t\t\t\t\t\t<td width=\"20%\">Usuario:\r\n\t\t\t\t\t\t\t\t\t");
            // Controls[5] is LUsuario, shown in the header row beside "Usuario:".
            parameterContainer.Controls[5].RenderControl(__w);
            __w.Write("</td>\r\n\t\t\t\t\t\t\t</tr>\r\n\t\t\t\t\t\t\t<tr>\r\n\t\t\t\t\t\t\t\t<td colSpan=\"2\">\r\n\t\t\t\t" +
                    "\t\t\t\t\t<table class=\"TablaAncha\" id=\"Table1\" align=\"center\">\r\n\t\t\t\t\t\t\t\t\t\t<" +
                    "tr>\r\n\t\t\t\t\t\t\t\t\t\t\t<td>Identificador</td>\r\n\t\t\t\t\t\t\t\t\t\t\t<td>");
            parameterContainer.Controls[6].RenderControl(__w);
            __w.Write("</td>\r\n\t\t\t\t\t\t\t\t\t\t\t<td>Estado Operacion</td>\r\n\t\t\t\t\t\t\t\t\t\t\t<td>");
            parameterContainer.Controls[7].RenderControl(__w);
            __w.Write("</td>\r\n\t\t\t\t\t\t\t\t\t\t</tr>\r\n\t\t\t\t\t\t\t\t\t\t<tr>\r\n\t\t\t\t\t\t\t\t\t\t\t<td>Descripcio" +
                    "n</td>\r\n\t\t\t\t\t\t\t\t\t\t\t<td>");
            // Controls[8] and Controls[9] are LDescripcion and LTipoSaldo. Both have view state
            // off, so they show values only if set on the current request.
            parameterContainer.Controls[8].RenderControl(__w);
            __w.Write("</td>\r\n\t\t\t\t\t\t\t\t\t\t\t<td>Tipo Presupuesto</td>\r\n\t\t\t\t\t\t\t\t\t\t\t<td>");
            parameterContainer.Controls[9].RenderControl(__w);
            __w.Write("</td>\r\n\t\t\t\t\t\t\t\t\t\t</tr>\r\n\t\t\t\t\t\t\t\t\t\t<tr>\r\n\t\t\t\t\t\t\t\t\t\t\t<td>\r\n\t\t\t\t" +
                    "\t\t\t\t\t\t\tPlacas</td>\r\n\t\t\t\t\t\t\t\t\t\t\t<td>");
            parameterContainer.Controls[10].RenderControl(__w);
            __w.Write("</td>\r\n\t\t\t\t\t\t\t\t\t\t\t<td>\r\n\t\t\t\t\t\t\t\t\t\t\t\tPresupuesto</td>\r\n\t\t\t\t\t\t\t\t\t\t\t<" +
                    "td>");
            // Controls[11] (LPresupuesto) and Controls[12] (NoAplica) share one cell, so the red
            // "No Aplica" text, once made visible, appears beside or instead of the amount.
            parameterContainer.Controls[11].RenderControl(__w);
            __w.Write("\r\n\t\t\t\t\t\t\t\t\t\t\t\t");
            parameterContainer.Controls[12].RenderControl(__w);
            __w.Write("</td>\r\n\t\t\t\t\t\t\t\t\t\t</tr>\r\n\t\t\t\t\t\t\t\t\t\t<tr>\r\n\t\t\t\t\t\t\t\t\t\t\t<td>\r\n\t\t\t\t" +
                    "\t\t\t\t\t\t\tDepartamento</td>\r\n\t\t\t\t\t\t\t\t\t\t\t<td>");
            parameterContainer.Controls[13].RenderControl(__w);
            __w.Write("</td>\r\n\t\t\t\t\t\t\t\t\t\t\t<td>Presupuesto Total Disponible</td>\r\n\t\t\t\t\t\t\t\t\t\t\t<td>");
            parameterContainer.Controls[14].RenderControl(__w);
            // Writes the stored slice from 1250 for 298 bytes, ending at 1548. It sits between
            // LCreditoMax (Controls[14]) and LDisponible1 (Controls[15]).
            this.WriteUTF8ResourceString(__w, 1250, 298, true);
            parameterContainer.Controls[15].RenderControl(__w);
            __w.Write("</td>\r\n\t\t\t\t\t\t\t</tr>\r\n\t\t\t\t\t\t\t<tr>\r\n\t\t\t\t\t\t\t\t<td>\r\n\t\t\t\t\t\t\t\t\t<tabl" +
                    "e class=\"TablaAncha\">\r\n\t\t\t\t\t\t\t\t\t\t<tr>\r\n\t\t\t\t\t\t\t\t\t\t\t<td colSpan=\"3\">&nbsp;" +
                    "</td>\r\n\t\t\t\t\t\t\t\t\t\t</tr>\r\n\t\t\t\t\t\t\t\t\t\t<tr>\r\n\t\t\t\t\t\t\t\t\t\t\t<td>");
            // Controls[16] is LDisponible2, in the first cell of the entry row.
            parameterContainer.Controls[16].RenderControl(__w);
            __w.Write("</td>\r\n\t\t\t\t\t\t\t\t\t\t\t<td>");
            // Controls[17] to Controls[21] share one cell: the manual amount box, the read-only
            // unit box, the drop-down and the two validators. The validators' "*" or message
            // therefore appears right after the inputs.
            parameterContainer.Controls[17].RenderControl(__w);
            parameterContainer.Controls[18].RenderControl(__w);
            parameterContainer.Controls[19].RenderControl(__w);
            parameterContainer.Controls[20].RenderControl(__w);
            parameterContainer.Controls[21].RenderControl(__w);
            __w.Write("</td>\r\n\t\t\t\t\t\t\t\t\t\t\t<td width=\"50%\"></td>\r\n\t\t\t\t\t\t\t\t\t\t</tr>\r\n\t\t\t" +
                    "\t\t\t\t\t\t\t\t\t<tr>\r\n\t\t\t\t\t\t\t\t\t\t\t<td colSpan=\"3\">&nbsp;\r\n\t\t\t\t\t\t\t\t\t\t\t\t");
            // Controls[22] is ChkImprimir, on its own full-width row.
            parameterContainer.Controls[22].RenderControl(__w);
            __w.Write("</td>\r\n\t\t\t\t\t\t\t\t\t\t</tr>\r\n\t\t\t\t\t\t\t\t\t\t<tr>\r\n\t\t\t\t\t\t\t\t\t\t\t<td colspan=\"" +
                    "2\"></td>\r\n\t\t\t\t\t\t\t\t\t\t\t<td>\r\n\t\t\t\t\t\t\t\t\t\t\t\t");
            // Controls[23] and Controls[24] are BtnAceptar and BtnCancelar, separated by a
            // non-breaking space.
            parameterContainer.Controls[23].RenderControl(__w);
            __w.Write("&nbsp;\r\n\t\t\t\t\t\t\t\t\t\t\t\t");
            parameterContainer.Controls[24].RenderControl(__w);
            __w.Write("</td>\r\n\t\t\t\t\t\t\t\t\t\t</tr>\r\n\t\t\t\t\t\t\t\t\t</table>\r\n\t\t\t\t\t\t\t\t</td>\r\n" +
                    "\t\t\t\t\t\t\t</tr>\r\n\t\t\t\t\t\t</table>\r\n\t\t\t\t\t</td>\r\n\t\t\t\t</tr>\r\n\t\t\t</table>\r" +
                    "\n\t\t");
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void __BuildControlTree(ASP.remoto_vehiculosremoto_presupuesto_vehiculo_remoto_aspx __ctrl) {
            this.InitializeCulture();
            System.Web.UI.HtmlControls.HtmlForm __ctrl1;
            __ctrl1 = this.__BuildControlforma();
            System.Web.UI.IParserAccessor __parser = ((System.Web.UI.IParserAccessor)(__ctrl));
            __parser.AddParsedSubObject(__ctrl1);
            // The page renders through __Render__control1 instead of its default child loop. That
            // method must render Controls[0] itself, or the form never appears.
            __ctrl.SetRenderMethodDelegate(new System.Web.UI.RenderMethod(this.__Render__control1));
        }
        
        /// <summary>
        /// Writes the whole document around the form. The order matters: the database lookup runs
        /// before Session["Kilometraje"] is written into the head, so a changed value shows up in
        /// the same response.
        /// </summary>
        private void __Render__control1(System.Web.UI.HtmlTextWriter __w, System.Web.UI.Control parameterContainer) {
            __w.Write("\r\n<html>\r\n\t<head>\r\n\t\t<LINK href=\"/privivan/css/Estilo1.css\" rel=\"stylesheet\"></LINK>" +
                    "\r\n\t\t");
            // IsNumeric is checked first because the late-bound greater-than comparison needs a
            // numeric value. For example, "5" passes both tests and runs the query. "abc" stops at
            // IsNumeric, and "0" or a missing entry fails the second test, so no query runs.
            if (Microsoft.VisualBasic.CompilerServices.Versioned.IsNumeric(this.Session["Empresa_Remoto"]) && (Microsoft.VisualBasic.CompilerServices.Operators.ConditionalCompareObjectGreater(this.Session["Empresa_Remoto"], 0, false) == true)) {
                System.Data.SqlClient.SqlCommand Cmd;
                System.Data.SqlClient.SqlConnection Conn = null;
                Cmd = new System.Data.SqlClient.SqlCommand();
                System.Data.SqlClient.SqlDataReader dr = null;
                string sql;
                // Converting a missing Application["Conexion"] gives an empty or null string.
                // Opening the connection with that fails, and the exception ends rendering.
                string ConexionStr = System.Convert.ToString(Application["Conexion"]);
                sql = "";
                Conn = new System.Data.SqlClient.SqlConnection(ConexionStr);
                Conn.Open();
                Cmd.Connection = Conn;
                // isnull replaces a NULL Definible1 with the text 'Kilometraje', so a company row
                // with no value still yields a label.
                sql = "Select Definible1 = isnull(Definible1, \'Kilometraje\') from TEmpresas Where NumEmpr" +
                            "esa = @NumEmpresa";
                Cmd.CommandText = sql;
                // Passes the session object as the parameter value, so the database receives the
                // number stored in session, not text built into the SQL.
                Cmd.Parameters.AddWithValue("@NumEmpresa", this.Session["Empresa_Remoto"]);
                dr = Cmd.ExecuteReader();
                // Only the first row is read. If the company is not found, Session["Kilometraje"]
                // keeps whatever value it had from earlier requests, which is null on a new
                // session.
                if (dr.Read()) {
                    this.Session["Kilometraje"] = dr["Definible1"];
                }
                // The reader is closed before its connection.
                dr.Close();
                Conn.Close();
            }
            // The two stored slices continue the earlier ones without gaps: 1548 plus 1408 is
            // 2956, where the next slice starts, and that slice runs 2337 bytes.
            // Session["Kilometraje"] is written between them.
            this.WriteUTF8ResourceString(__w, 1548, 1408, true);
            // Writing a null session value outputs nothing, so the space between the two slices is
            // left empty until a lookup has succeeded.
            __w.Write(this.Session["Kilometraje"]);
            this.WriteUTF8ResourceString(__w, 2956, 2337, true);
            __w.Write(@"
		<SCRIPT language=""JavaScript"" src=""/privivan/js/MenuArriba/mmenu.js""></SCRIPT>
		<script>
		function subm()
		{

		}
		</script>
	</head>
	<body>
		");
            // An absolutely positioned image at the top of the body, written before the form.
            __w.Write("<div id=\"Div1\" style=\"LEFT: 130px; POSITION: absolute; TOP: 1px\"><img src=\"/radecre" +
                    "d/design/selvoto2.gif\"></div>");
            // Controls[0] is the form built in __BuildControlTree. Rendering it invokes
            // __Renderforma.
            parameterContainer.Controls[0].RenderControl(__w);
            // The focus script runs after the form is written, so the element already exists. It
            // depends on the form keeping the name "forma" and the text box rendering with the
            // name "CPresupuestoManual".
            __w.Write(@"
		<script>
			document.forma.CPresupuestoManual.focus();
		</script>
	</body>
</html>
");
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            this.SetStringResourcePointer(ASP.remoto_vehiculosremoto_presupuesto_vehiculo_remoto_aspx.__stringResource, 0);
            this.__BuildControlTree(this);
            this.AddWrappedFileDependencies(ASP.remoto_vehiculosremoto_presupuesto_vehiculo_remoto_aspx.__fileDependencies);
            this.Request.ValidateInput();
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public override int GetTypeHashCode() {
            return -1268116879;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public virtual System.IAsyncResult BeginProcessRequest(System.Web.HttpContext context, System.AsyncCallback cb, object data) {
            return this.AsyncPageBeginProcessRequest(context, cb, data);
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public virtual void EndProcessRequest(System.IAsyncResult ar) {
            // Completes the request started by BeginProcessRequest, using the IAsyncResult that
            // method returned.
            this.AsyncPageEndProcessRequest(ar);
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public override void ProcessRequest(System.Web.HttpContext context) {
            base.ProcessRequest(context);
        }
    }
}
