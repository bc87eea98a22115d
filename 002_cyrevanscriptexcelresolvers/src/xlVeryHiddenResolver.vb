' Returns the fixed integer 2 for the name xlVeryHidden when it is used on an ExcelConstantsType
' subject. The class is exported to MEF as an IElementResolver. InitializeMetadata adds exactly
' one Constant action to _actions. That action's CanHandle accepts only zero-argument access, and
' its Execute wraps 2 with IntegerType.Result, stores it on the accessor and sets resolved before
' returning the value.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

' ***********************************************************************************************************
' xlVeryHidden Constant
' ***********************************************************************************************************

' xlVeryHidden specifies that the object shouldn’t be shown anywhere in the user interface 
' and can’t be shown by the user (typically set through Microsoft Visual Basic for 
' Applications [VBA] code only).
<Export(GetType(IElementResolver))>
Public Class xlVeryHiddenResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' This is the parameterless constructor that MEF relies on to build the part; it holds no
    ''' setup.
    ''' </summary>
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlVeryHidden"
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
            ' The Id is the lowercased Name behind an "excel.constants." prefix. TypeId returns
            ' the same string, so the two ids stay identical.
            Return "excel.constants.xlveryhidden"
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
            ' The subject and result ids passed here duplicate SubjectTypeIds and ResultTypeIds
            ' and must change with them.
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Access carrying any argument is rejected by this check.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' xlTransparentResolver and xlVisualCursorResolver produce the same 2. Resolved is set
            ' only after the result is assigned, so a resolved accessor always holds the value.
            Dim result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
