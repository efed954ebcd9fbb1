/*
 * Edits or creates a saved column layout for text-file reports on an ASP.NET Web Forms page. On
 * every load it refreshes the session's validation identifier and checks the user's permission. On
 * the first request that carries a format number, it reads that format's name and bracketed column
 * string from TFormatosRepTexto into the name box and the Columnas list. The accept button turns
 * the posted list back into the stored string, updates or inserts the row and writes a TBitacora
 * entry in one transaction, then redirects to the format list. A failure at any step redirects to
 * the application's error page with a step-specific err code.
 */
using System;
using System.ComponentModel;
using System.Web;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using Microsoft.VisualBasic.CompilerServices;
using System.Data.SqlClient;

namespace privivan
{
	/// <summary>
	/// Implements IRequiresSessionState so that Session is readable and writable; Page_Load depends
	/// on it for the validation identifier and for the messages passed to the denial page.
	/// </summary>
	public class modifica_formato : System.Web.UI.Page, System.Web.SessionState.IRequiresSessionState
	{
        /// <summary>
        /// Sends the current session identifier to the browser; Page_Load reads the posted value
        /// back through Request["idenvalidar2"] and hands it to Identificador.ObtenerIdentificador.
        /// </summary>
        protected System.Web.UI.HtmlControls.HtmlInputHidden idenvalidar;
        protected System.Web.UI.HtmlControls.HtmlInputHidden idenvalidar2;
        protected System.Web.UI.HtmlControls.HtmlInputHidden adaptador;
        protected System.Web.UI.HtmlControls.HtmlInputHidden opcion;
        protected System.Web.UI.WebControls.Label Titulo;
        protected System.Web.UI.WebControls.TextBox CNumFormato;
        protected System.Web.UI.WebControls.TextBox CNumUsuario;
        protected System.Web.UI.WebControls.Label LUsuario;
        protected System.Web.UI.WebControls.TextBox CNombre;
        protected System.Web.UI.WebControls.RequiredFieldValidator VNombre;
        protected System.Web.UI.WebControls.RegularExpressionValidator RENombre;
        /// <summary>
        /// Filled on the first load with one item per "[...\/]" segment of the stored format; its
        /// posted value is what BtnAceptar_Click saves.
        /// </summary>
        protected System.Web.UI.HtmlControls.HtmlSelect Columnas;
        protected System.Web.UI.WebControls.Button BtnAceptar;
        protected System.Web.UI.HtmlControls.HtmlForm forma;

        /// <summary>
        /// Init runs before Load, so the Click handler that Page_Init wires is in place before the
        /// framework raises postback events, which come after Page_Load.
        /// </summary>
        public modifica_formato()
        {
            this.Init += new System.EventHandler(this.Page_Init);
            this.Load += new System.EventHandler(this.Page_Load);
        }
	
        /// <summary>
        /// Exposes the request's profile under its concrete type, so code on this page can use it
        /// without casting.
        /// </summary>
        protected System.Web.Profile.DefaultProfile Profile {
            get{ 
                return (System.Web.Profile.DefaultProfile)this.Context.Profile;
            }
        }
	
        /// <summary>
        /// Exposes the running application object as the generated global_asax type, casting the
        /// context's instance.
        /// </summary>
        protected ASP.global_asax ApplicationInstance {
            get{ 
                return (global::ASP.global_asax) this.Context.ApplicationInstance;
            }
        }

		#region Código generado por el Diseñador de Web Forms
		//El Diseñador de Web Forms necesita esta llamada.
		//
		[System.Diagnostics.DebuggerStepThrough()]
		private void InitializeComponent()
		{
			this.BtnAceptar.Click += new System.EventHandler(this.BtnAceptar_Click);
		}
 
		private void Page_Init(object sender, System.EventArgs e)
		{
			//
			// CODEGEN: Esta llamada es requerida por el Diseñador de Web Forms.
			//
			InitializeComponent();
		}
		#endregion
		
        /// <summary>
        /// Runs on every request, including the postback from the accept button, so the identifier
        /// refresh and the permission check happen before BtnAceptar_Click runs.
        /// </summary>
        private void Page_Load(object sender, System.EventArgs e)
        {

            try
            {
                // The identifier is rebuilt from the client address and the stored and posted
                // identifiers on each hit; if any call throws, the user is sent to the error page
                // with err=1100.
                Session["CadenaLID"] = Identificador.ObtenerCadenaLID(Request.ServerVariables["REMOTE_ADDR"]);
                Session["idenvalidar"] = Identificador.ObtenerIdentificador(Convert.ToString(Application["Conexion"]), Convert.ToString(Session["IDSession"]), Convert.ToString(Session["idenvalidar"]), Request["idenvalidar2"], 1);
                idenvalidar.Value = Convert.ToString(Session["idenvalidar"]);
            }
            catch (Exception ex)
            {
                Response.Redirect(Convert.ToString(Application["PaginaError"]) + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Microsoft.VisualBasic.Information.Err().Description, ""));
            }
            // An empty or missing NumFormato leaves the box empty, and BtnAceptar_Click later
            // treats that as a new format.
            CNumFormato.Text = Request["NumFormato"];
            ClassSelvoto CSelvoto = new ClassSelvoto();
            // Permiso returns a status for permission 63: 0 is a database error, -1 means no
            // privilege, 1 means allowed and 2 means a suspended user. Only case 1 lets the page
            // render, and it fills in the user's nickname and number.
            switch (CSelvoto.Permiso(
                Convert.ToString(Application["Conexion"]), Convert.ToString(Session["idenvalidar"]), 63))
            {
                case 0:
                    Response.Redirect(Convert.ToString(Application["PaginaError"]) +
                                        "?back=-1&err=0&ref=Base Datos: " + Convert.ToString(Application["BD"]) +
                                        ", Servidor: " + Convert.ToString(Application["Servidor"]) + "&error=" +
                                        Codificar.QuitarCambioDeLinea(
                                            Microsoft.VisualBasic.Information.Err().Description, ""));
                    break;
                case -1:
                    // The three session messages are read by selvoto_operacion.aspx when it is
                    // called with mensaje=1.
                    Session["mensaje1"] = "Usuario no tiene Privilegios";
                    Session["mensaje2"] = "Privilegio Denegado: Formatos" + " Archivo Texto";
                    Session["mensaje3"] = "Opcion: " + "Reportes Texto";
                    Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1");
                    break;
                case 1:
                    LUsuario.Text = CSelvoto.SobreNombre;
                    // The user number is kept in a text box so that it travels with the postback
                    // and reaches the TBitacora insert.
                    CNumUsuario.Text = Convert.ToString(CSelvoto.NumUsuario);
                    break;
                case 2:
                    Session["mensaje1"] = "Usuario Suspendido";
                    Session["mensaje2"] = "Pongase en Contacto con";
                    Session["mensaje3"] = "el Administrador del Sistema";
                    Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1");
                    break;
            }
            // Loads data only on the first GET and only when a format number was given. The plain
            // & evaluates both sides, and StrComp returning nonzero means the text is not empty.
            if (!this.Page.IsPostBack & Microsoft.VisualBasic.Strings.StrComp(CNumFormato.Text, "", Microsoft.VisualBasic.CompareMethod.Binary) != 0)
            {
                //SE CREA EL OBJETO DE CONEXION
                String SqlEjecutar = "";
                SqlCommand ComConcadenas = new SqlCommand();
                SqlConnection Conexion = null;
                SqlDataReader RFormato = null;
                String Formato;
                int I;
                //SE CREA LA SENTENCIA
                ComConcadenas = new SqlCommand();
                Formato = "";
                String Conexiones = Convert.ToString(Application["Conexion"]);
                //SE CREA LA CONEXION
                try
                {

                    // If opening fails, the catch redirects with the database and server names
                    // taken from application state.
                    Conexion = new SqlConnection(Conexiones);
                    Conexion.Open();
                    ComConcadenas.Connection = Conexion;
                }
                catch (Exception ex)
                {
                    Response.Redirect(Convert.ToString(Application["PaginaError"]) +
                                    "?back=-1&err=0&ref=Base Datos: " + Convert.ToString(Application["BD"]) +
                                    ", Servidor: " + Convert.ToString(Application["Servidor"]) + "&error=" +
                                    Codificar.QuitarCambioDeLinea(Microsoft.VisualBasic.Information.Err().Description, ""));
                }
                //SE LLENAN LOS DATOS DEL USUARIO DE ESTE FORMATO
                Formato = "";

                try
                {
                    SqlEjecutar = "Select\tNombre, Formato From TFormatosRepTexto Where NumFormato = @NumFormato";
                    // The number is sent as a parameter rather than concatenated into the SQL
                    // text.
                    ComConcadenas.Parameters.AddWithValue("@NumFormato", CNumFormato.Text);

                    ComConcadenas.CommandTimeout = global::privivan.Variables.TimeOutCommand;
                    ComConcadenas.CommandText = SqlEjecutar;

                    RFormato = ComConcadenas.ExecuteReader();
                    // Only the first row is read. If no row matches, reading a column throws and
                    // the catch sends the user to the error page with err=164.
                    RFormato.Read();

                    CNombre.Text = Microsoft.VisualBasic.Strings.Trim(Convert.ToString(RFormato["Nombre"]));
                    Formato = Microsoft.VisualBasic.Strings.Trim(Convert.ToString(RFormato["Formato"]));
                    RFormato.Close();

                }
                catch (Exception ex)
                {
                    Response.Redirect(Convert.ToString(Application["PaginaError"]) + "?back=-1&err=164&ref=" + CNumUsuario.Text + "&error=" +
                        Codificar.QuitarCambioDeLinea(Microsoft.VisualBasic.Information.Err().Description, SqlEjecutar));
                }
                //SE LLENA EL CAAMPO DE OPCIONES DEL USUARIO QUE SE ESTA MODIFICANDO
                try
                {
                    // Extracts every "[" … "/]" segment in order, keeping both brackets. Example:
                    // for "[A/][B/]", J=0 and I=2 give Substring(0,4)="[A/]"; J then moves to 4,
                    // I=6 gives "[B/]"; the next search for "[" returns -1 and the loop ends.
                    int J;
                    J = 0;
                    while (J > -1)
                    {
                        J = Formato.IndexOf("[", J);
                        if (J < 0) break;
                        I = Formato.IndexOf("/]", J);
                        // Text after the last "[" that has no closing "/]" is ignored rather than
                        // added as a partial item.
                        if (I < 0) break;
                        if (I > 0)
                        {
                            Columnas.Items.Add(Formato.Substring(J, I - J + 2));
                        }
                        J = Formato.IndexOf("[", I);
                    }
                }
                catch (Exception ex)
                {
                    Response.Redirect(Convert.ToString(Application["PaginaError"]) + "?back=-2&err=172&ref=Opciones Autorizadas del Usuario Modificado&error=" +
                        Codificar.QuitarCambioDeLinea(Microsoft.VisualBasic.Information.Err().Description, SqlEjecutar));
                }
                finally
                {
                    // Runs whether or not the parse succeeded. Closing the reader again is
                    // harmless because it was already closed after the read.
                    RFormato.Close();
                    Conexion.Close();
                    Conexion = null;
                }

            }
        }
        /// <summary>
        /// Rebuilds the stored format from the browser's selection. When several items are posted
        /// under one key, Request joins their values with commas, so "(A/),(B/)" becomes
        /// "[A/],[B/]" after the two bracket swaps and "[A/][B/]" after the third replace.
        /// </summary>
        private void BtnAceptar_Click(object sender, System.EventArgs e)
        {
            String Formato = Request["Columnas"];
            Formato = Microsoft.VisualBasic.Strings.Replace(Formato, "(", "[", 1, -1, Microsoft.VisualBasic.CompareMethod.Binary);
            Formato = Microsoft.VisualBasic.Strings.Replace(Formato, ")", "]", 1, -1, Microsoft.VisualBasic.CompareMethod.Binary);
            Formato = Microsoft.VisualBasic.Strings.Replace(Formato, "],[", "][", 1, -1, Microsoft.VisualBasic.CompareMethod.Binary);
            //SE CREAN LOS OBJETOS PARA LA EJECUCION DE LA CONEXION
            //SE CREA EL OBJETO DE CONEXION Y SE APLICA LA TRANSACCION
            SqlCommand ComConcadenas = new SqlCommand();
            SqlConnection Conexion = null;
            SqlDataReader RRegistros = null;
            // The format change and its log entry share this transaction, so they are committed or
            // rolled back together.
            SqlTransaction Transaccion = null;
            string SqlEjecutar;
            string SqlEjecutarBit;
            RRegistros = null;
            ComConcadenas = new SqlCommand();
            //SE CREA LA SENTENCIA
            SqlEjecutar = "";
            String Conexiones = Convert.ToString(Application["Conexion"]);
            try
            {
                Conexion = new SqlConnection(Conexiones);
                Conexion.Open();
                Transaccion = Conexion.BeginTransaction();
                ComConcadenas.Connection = Conexion;
                ComConcadenas.Transaction = Transaccion;
            }
            catch (Exception ex)
            {
                Response.Redirect(Convert.ToString(Application["PaginaError"]) +
                                "?back=-1&err=0&ref=Base Datos: " + Convert.ToString(Application["BD"]) +
                                ", Servidor: " + Convert.ToString(Application["Servidor"]) + "&error=" +
                                Codificar.QuitarCambioDeLinea(Microsoft.VisualBasic.Information.Err().Description, ""));
            }
            // All parameters are added once to the shared command, so the same parameter set
            // serves the main statement, the identity query and the log insert.
            ComConcadenas.Parameters.AddWithValue("@Nombre", CNombre.Text);
            // When nothing was posted, an empty string is stored in place of a null.
            ComConcadenas.Parameters.AddWithValue("@Formato", Formato ?? "");
            ComConcadenas.Parameters.AddWithValue("@NumFormato", CNumFormato.Text);
            ComConcadenas.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text);
            // The log description gets only the first 20 characters of the name. For example, a
            // 30-character name contributes just its first 20.
            ComConcadenas.Parameters.AddWithValue("@NombreCorto", Microsoft.VisualBasic.Strings.Left(CNombre.Text, 20));
            #region SE GENERA EL INSERTO O UPDATE
            // A format number in the box means an update of that row; an empty box means a new row
            // is inserted.
            if (Microsoft.VisualBasic.Strings.StrComp(CNumFormato.Text, "", Microsoft.VisualBasic.CompareMethod.Binary) != 0)
            {
                SqlEjecutar = "Update TFormatosRepTexto set " + " Nombre = @Nombre, Formato = @Formato Where NumFormato = @NumFormato";
                SqlEjecutarBit = "Insert Into TBitacora (NumUsuario, NumFormato, Descripcion) Values (@NumUsuario,@NumFormato,'Modif de Formato Reporte Archivo Texto: ' + @NombreCorto)";
            }
            else
            {
                SqlEjecutar = "Insert Into TFormatosRepTexto (Nombre, Formato)  values (@Nombre, @Formato)";
                SqlEjecutarBit = "Insert Into TBitacora (NumUsuario, NumFormato, Descripcion) Values (@NumUsuario,@NumFormato,'Alta de Formato Reporte Archivo Texto: ' + @NombreCorto)";
            }
            #endregion
            try
            {
                ComConcadenas.CommandTimeout = global::privivan.Variables.TimeOutCommand;
                ComConcadenas.CommandText = SqlEjecutar;
                ComConcadenas.ExecuteNonQuery();
                // For a new row, @@IDENTITY on the same connection gives the generated key. The
                // log statement is then replaced so it records that key through @Ident instead of
                // the empty @NumFormato.
                if (Microsoft.VisualBasic.Strings.StrComp(CNumFormato.Text, "", Microsoft.VisualBasic.CompareMethod.Binary) == 0)
                {
                    ComConcadenas.CommandTimeout = global::privivan.Variables.TimeOutCommand;
                    ComConcadenas.CommandText = "Select @@IDENTITY as ident";
                    RRegistros = ComConcadenas.ExecuteReader();
                    RRegistros.Read();
                    ComConcadenas.Parameters.AddWithValue("@Ident", Convert.ToString(RRegistros["ident"]));
                    SqlEjecutarBit = "Insert Into TBitacora (NumUsuario, NumFormato, Descripcion) Values (@NumUsuario,@Ident,'Modif de Formato Reporte Archivo Texto: ' + @NombreCorto)";
                    // The reader must be closed before the same connection runs the log insert.
                    RRegistros.Close();
                }
            }
            catch (Exception ex)
            {
                // Undoes the main statement before showing the error with err=244.
                Transaccion.Rollback();
                Response.Redirect(Convert.ToString(Application["PaginaError"]) + "?back=-1&err=244&ref=" + CNumUsuario.Text + "&error=" + Codificar.QuitarCambioDeLinea(Microsoft.VisualBasic.Information.Err().Description, SqlEjecutar));
            }
            try
            {
                ComConcadenas.CommandTimeout = global::privivan.Variables.TimeOutCommand;
                ComConcadenas.CommandText = SqlEjecutarBit;
                ComConcadenas.ExecuteNonQuery();
            }
            catch (Exception ex)
            {
                // If the log insert fails, the format change is rolled back as well, so no
                // unlogged change remains.
                Transaccion.Rollback();
                Response.Redirect(Convert.ToString(Application["PaginaError"]) + "?back=-1&err=118&ref=Modificar Usuario: " + CNombre.Text + "&error=" + Codificar.QuitarCambioDeLinea(Microsoft.VisualBasic.Information.Err().Description, SqlEjecutar));
            }
            try
            {
                // The commit makes both the format row and its log entry permanent at once.
                Transaccion.Commit();
            }
            catch (Exception ex)
            {
                Transaccion.Rollback();
                Response.Redirect(Convert.ToString(Application["PaginaError"]) + "?back=-1&err=149&error=" + Codificar.QuitarCambioDeLinea(Microsoft.VisualBasic.Information.Err().Description, SqlEjecutar));
            }
            finally
            {
                // Whether the commit succeeds or not, the connection is closed and the browser is
                // sent to the list of text-report formats.
                Conexion.Close();
                Conexion = null;
                Response.Redirect("/privivan/reportes/texto/formatos_texto/listar_formatos_texto.aspx");
            }
        }
	}
}
