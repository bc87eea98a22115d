' Resolves the name xlWorksheetShort, looked up on an ExcelConstantsType subject, to the fixed
' integer 5. Through the MEF export the class is available as an IElementResolver.
' InitializeMetadata adds one Constant action. That action's CanHandle allows only zero-argument
' access, and its Execute wraps 5 with IntegerType.Result, stores it on the accessor, sets
' resolved and returns the stored result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

' ***********************************************************************************************************
' xlWorksheetShort Constant
' ***********************************************************************************************************

' xlWorksheetShort specifies that a procedure should be recorded with abbreviated worksheet 
' function names (available in Microsoft Excel 4 macros).
<Export(GetType(IElementResolver))>
Public Class xlWorksheetShortResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' MEF constructs the part via this parameterless constructor, which contains no setup.
    ''' </summary>
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlWorksheetShort"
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
            ' The Id is the lowercased Name preceded by "excel.constants.", and TypeId returns it,
            ' so the shared and instance ids always agree.
            Return "excel.constants.xlworksheetshort"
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
            ' The subject and result ids passed to the base constructor repeat SubjectTypeIds and
            ' ResultTypeIds and must change with them.
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Access with one or more arguments is not accepted.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Every call gives 5. The result is placed on the accessor before resolved is set, and
            ' that same object is what Execute returns.
            Dim result = IntegerType.Result(5)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
