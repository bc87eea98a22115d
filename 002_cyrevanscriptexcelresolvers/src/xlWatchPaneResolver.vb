' Gives the name xlWatchPane, on an ExcelConstantsType subject, the fixed integer 11. The class is
' discovered through its MEF export as an IElementResolver. InitializeMetadata puts a single
' Constant action in _actions. That action's CanHandle allows only zero-argument access, and its
' Execute creates 11 through IntegerType.Result, sets it on the accessor and marks the accessor
' resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

' ***********************************************************************************************************
' xlWatchPane Constant
' ***********************************************************************************************************

' xlWatchPane specifies the watch pane.
<Export(GetType(IElementResolver))>
Public Class xlWatchPaneResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' MEF uses this parameterless constructor to create the part; it has no body.
    ''' </summary>
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlWatchPane"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The Id is "excel.constants." plus the lowercased Name, and TypeId mirrors it.
            Return "excel.constants.xlwatchpane"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Keep these ids equal to SubjectTypeIds and ResultTypeIds so the action matches its
            ' resolver.
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Access with arguments is turned down.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value is fixed at 11. The result is stored first and resolved is set after it,
            ' and the stored object is returned.
            Dim result = IntegerType.Result(11)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
