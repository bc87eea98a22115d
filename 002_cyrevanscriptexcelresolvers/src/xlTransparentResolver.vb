' Turns the name xlTransparent, looked up on an ExcelConstantsType subject, into the fixed integer
' 2. The MEF export makes the class available as an IElementResolver. InitializeMetadata places
' one Constant action in _actions. That action's CanHandle permits only zero-argument access, and
' its Execute wraps 2 with IntegerType.Result, assigns it to the accessor and flags the accessor
' resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

' ***********************************************************************************************************
' xlTransparent Constant
' ***********************************************************************************************************

' xlTransparent specifies a transparent color.
<Export(GetType(IElementResolver))>
Public Class xlTransparentResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' MEF instantiates the part with this parameterless constructor, which carries no setup of its
    ''' own.
    ''' </summary>
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlTransparent"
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
            ' The Id is "excel.constants." followed by the lowercased Name, and TypeId exposes the
            ' same string.
            Return "excel.constants.xltransparent"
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
            ' These ids must agree with SubjectTypeIds and ResultTypeIds; change them together.
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any argument makes this action decline.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value 2 is shared with xlVeryHiddenResolver and xlVisualCursorResolver. Only the
            ' name used in the script separates them.
            Dim result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
