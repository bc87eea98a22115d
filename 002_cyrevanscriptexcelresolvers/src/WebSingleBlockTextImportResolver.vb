' Exposes the WebSingleBlockTextImport property of an Excel query table to scripts as a boolean
' element that can be read or assigned. InitializeMetadata registers one action. When a script
' reaches this element, CanHandle checks that the previous element produced a query table, and
' Execute then reads or writes the property on that object through late binding. The remaining
' properties give the resolver's script name, id, image key, and the subject and result type ids
' used for matching.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' The MEF Export attribute lets a composition container find this class through the
''' IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class WebSingleBlockTextImportResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action gets no attributes and no parameters, because Execute only reads or assigns
        ' the property and takes no arguments.
        Dim action_querytable_websingleblocktextimport As New action_querytable_websingleblocktextimport(Nothing)
        Me._actions.Add(action_querytable_websingleblocktextimport)
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "WebSingleBlockTextImport"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelQueryTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.websingleblocktextimport"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "websingleblocktextimport"
        End Get
    End Property


    Public Class action_querytable_websingleblocktextimport : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Acceptance depends only on the type id of the previous result in the chain.
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The incoming value is read through BooleanVal, passed through UndoubleQuotes and
                ' held as a String before it is assigned.
                Dim nValue As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim qt As Object = accessor.prev.result.Obj
                ' qt is typed Object, so this assignment is bound at run time and fails there if
                ' the object lacks the property.
                qt.WebSingleBlockTextImport = nValue
                ' After a set, the result is the query table itself, so a chained element
                ' continues on the same object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                 Dim qt As Object = accessor.prev.result.Obj
                 Dim attrVal As Object = qt.WebSingleBlockTextImport
                 accessor.result = BooleanType.Result(attrVal)
                 accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
