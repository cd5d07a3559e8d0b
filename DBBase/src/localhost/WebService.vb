Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace localhost

    ''' <summary>
    ''' SOAP client of the data web service (namespace http://tempuri.org/), at the address that
    ''' My.Settings.DBBase_localhost_WebService holds.
    ''' </summary>
    <WebServiceBindingAttribute(Name:="WebServiceSoap", [Namespace]:="http://tempuri.org/"), _
     Global.System.ComponentModel.DesignerCategoryAttribute("code")> _
    Partial Public Class WebService
        Inherits SoapHttpClientProtocol

        ''' <summary>
        ''' The address is read only here, so AppDB stores sysParams(7) in the setting before it
        ''' creates each client, and later changes to the setting don't reach an existing instance.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.Url = Global.DBBase.My.MySettings.Default.DBBase_localhost_WebService
        End Sub

        <SoapDocumentMethodAttribute("http://tempuri.org/GetDataSetSql", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=Global.System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function GetDataSetSql(ByVal sysParams() As String, ByVal sql As String) As Global.System.Data.DataSet
            ' Invoke sends the arguments in document-literal wrapped style under the names of this
            ' method's parameters; the single return element comes back as results(0) and is cast
            ' to DataSet.
            Dim results() As Object = Me.Invoke("GetDataSetSql", New Object() {sysParams, sql})
            Return CType(results(0), Global.System.Data.DataSet)
        End Function

        <SoapDocumentMethodAttribute("http://tempuri.org/ExecuteSql", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=Global.System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function ExecuteSql(ByVal sysParams() As String, ByVal sql As String) As Integer
            ' Same call pattern as GetDataSetSql; the returned element is the affected-row count
            ' sent back by the service.
            Dim results() As Object = Me.Invoke("ExecuteSql", New Object() {sysParams, sql})
            Return CType(results(0), Integer)
        End Function
    End Class
End Namespace
