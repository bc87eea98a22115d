' Gives the name xlToolbar, used on a subject typed ExcelConstantsType, the fixed integer 1.
' Exported to MEF as an IElementResolver, the class registers one Constant action in
' InitializeMetadata. That action accepts only zero-argument access. In Execute, it wraps 1 with
' IntegerType.Result, stores it on the accessor and marks the accessor resolved before returning
' the value.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

' ***********************************************************************************************************
' xlToolbar Constant
' ***********************************************************************************************************

' xlToolbar displays the window with a toolbar visible and the standard color scheme.
<Export(GetType(IElementResolver))>
Public Class xlToolbarResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' MEF builds the part through this parameterless constructor, which holds no setup of its own.
    ''' </summary>
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlToolbar"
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
            ' Id is the lowercased Name under an "excel.constants." prefix, and it is the value
            ' TypeId returns.
            Return "excel.constants.xltoolbar"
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
            ' Keep these ids in step with SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Access with any argument is declined.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' xlTopToBottomResolver and xlWorksheet4Resolver also return 1, so the integer alone
            ' does not tell these names apart.
            Dim result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
