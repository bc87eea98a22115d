' Maps the connections AddFromFile call into the script engine, for a script naming AddFromFile
' after an element that resolved to a connections collection. One action is registered with a
' single string Filename parameter. Execute parses that argument, calls AddFromFile on the
' collection, and wraps the return as a workbook-connection result, which matches ResultTypeIds.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' http://msdn.microsoft.com/en-us/library/office/ff837550(v=office.15).aspx
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class AddFromFileResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()

        '''<method name="connections.addfromfile.?.?1">
        Dim action1 As New action_connections_addfromfile(0)
        ' Filename is declared as a string, and its value arrives as param1 in Execute.
        Dim param0_0 = New ElementResolverParameter("Filename", StringType.Id, False)
        action1.Add(param0_0)
        _actions.Add(action1)

    End Sub



    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddFromFile"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelConnectionsType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelWorkbookConnectionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.addfromfile"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "addfromfile"
        End Get
    End Property

    Class action_connections_addfromfile
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("connections", attributes, ExcelConnectionsType.Id, ExcelWorkbookConnectionType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelConnectionsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim pconnections = accessor.prev.result.Obj
            ' Only param1 is read, so any further arguments in the access are ignored. The parsed
            ' value goes straight to AddFromFile with no check for an empty name, so any failure
            ' comes from that call itself.
            Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)

            Dim ret = pconnections.AddFromFile(p1)
            accessor.result = ExcelWorkbookConnectionType.Result(ret)
            ' Setting resolved marks this access as handled; the returned value is the same object
            ' stored in accessor.result.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
