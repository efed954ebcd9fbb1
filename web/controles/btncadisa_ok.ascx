<%@ Control EnableTheming="false" Language="VB"  AutoEventWireup="false" Inherits="controles_BtnVELLARO_OK" %>


<script language='javascript'>
    function Enviar_BotonEnviar(idBtn, idDivBueno, idDivMalo) 
    {
        if (WebForm_OnSubmit() == false)
        {
            alert('false');
            return false;
        }
        {
            document.getElementById(idDivBueno).style.display = 'none';
            document.getElementById(idDivMalo).style.display = 'inline';
            alert('true');
            return true;
        }    
    }
    function Enviar_BotonEnviarX(idBtn, idDivBueno, idDivMalo) 
    {
        if (typeof (Page_ClientValidate) == 'function') 
        {
            if (Page_ClientValidate() == true) 
            {
		        //AQUI SE HACE SUBMIT
		        document.getElementById(idDivBueno).style.display = 'none';
		        document.getElementById(idDivMalo).style.display = 'inline';
		        alert('true1');
				return true;
			}
			else 
			{
			    //AQUI NO HACE SUBMIT
			    alert('false');
			    return false;
			}
		}
		else 
		{
		    //AQUI SE HACE SUBMIT
		    document.getElementById(idDivBueno).style.display = 'none';
		    document.getElementById(idDivMalo).style.display = 'inline';
		    alert('true2');
			return true;
		}
    }
</script>

<div runat="server" id="div1_BtnBueno" style="display: inline">
    <asp:Button runat="server" ID="BtnBueno" Text="BtnBueno" />
    <asp:TextBox runat="server" ID="lbl" style="display:none;" Text="2" ValidationGroup="NoExiste"></asp:TextBox>
    <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="lbl" ErrorMessage="*" ValidationGroup="NoExiste"></asp:RequiredFieldValidator>
</div>
<div runat="server" id="div2_BtnMalo" style="display: none">
    <asp:Button runat="server" ID="BtnMalo" Text="Enviando..." />
</div>
