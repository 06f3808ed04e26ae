Imports PJK.Nastaveni
Imports PJK.Kontrola
Imports PJK.NastTisk
Imports PJK.TVorbaXML



<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Hlavni
    Inherits System.Windows.Forms.Form



#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#End Region


End Class
