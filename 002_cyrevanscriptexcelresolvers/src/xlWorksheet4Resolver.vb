' Resolves the name xlWorksheet4, used on an ExcelConstantsType subject, to the fixed integer 1.
' The class is exported to MEF as an IElementResolver. InitializeMetadata adds a single Constant
' action, whose CanHandle accepts only zero-argument access. That action's Execute wraps 1 via
' IntegerType.Result, assigns it to the accessor and marks the accessor resolved before returning
' it.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

' ***********************************************************************************************************
' xlWorksheet4 Constant
' ***********************************************************************************************************

' xlWorksheet4 specifies that a procedure should be recorded in Microsoft Excel 4 macro 
' syntax.
<Export(GetType(IElementResolver))>
Public Class xlWorksheet4Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' MEF builds the part with this parameterless constructor, which has no setup.
    ''' </summary>
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlWorksheet4"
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
            ' The Id is the lowercased Name under "excel.constants.", and TypeId returns the same
            ' string.
            Return "excel.constants.xlworksheet4"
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
            ' The subject and result ids duplicate SubjectTypeIds and ResultTypeIds and must be
            ' kept in step.
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any access with arguments is declined.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value 1 is also produced by xlToolbarResolver and xlTopToBottomResolver, so
            ' equal results do not imply the same name.
            Dim result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
