' Answers the name xlTopToBottom on an ExcelConstantsType subject with the fixed integer 1. The
' class reaches the host as an MEF-exported IElementResolver, and InitializeMetadata registers one
' Constant action for it. That action handles only zero-argument access, and its Execute creates
' the integer through IntegerType.Result, records it on the accessor, sets resolved and returns
' the recorded value.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

' ***********************************************************************************************************
' xlTopToBottom Constant
' ***********************************************************************************************************

' xlTopToBottom specifies that data is ordered from the top of the screen to the bottom.
<Export(GetType(IElementResolver))>
Public Class xlTopToBottomResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' This is the parameterless constructor that MEF uses to create the part; it does nothing
    ''' else.
    ''' </summary>
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlTopToBottom"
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
            ' The Id pairs the "excel.constants." prefix with the lowercased Name, and TypeId
            ' hands back the same string.
            Return "excel.constants.xltoptobottom"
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
            ' The subject and result ids must match SubjectTypeIds and ResultTypeIds for the
            ' action and the resolver to agree.
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only access with no arguments is handled.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value 1 equals the one xlToolbarResolver and xlWorksheet4Resolver produce, so
            ' callers comparing results cannot distinguish these names.
            Dim result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
