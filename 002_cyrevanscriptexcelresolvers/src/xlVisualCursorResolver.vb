' Resolves the name xlVisualCursor on a subject of ExcelConstantsType to the fixed integer 2.
' Through its MEF export the class is offered as an IElementResolver. InitializeMetadata adds one
' Constant action, which accepts only zero-argument access. That action's Execute wraps 2 with
' IntegerType.Result, places it on the accessor, sets resolved and returns the placed value.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

' ***********************************************************************************************************
' xlVisualCursor Constant
' ***********************************************************************************************************

' xlVisualCursor indicates the location of the cursor while the Alt key is pressed during 
' editing.
<Export(GetType(IElementResolver))>
Public Class xlVisualCursorResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' MEF builds the part through this parameterless constructor, which carries no setup.
    ''' </summary>
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlVisualCursor"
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
            ' The Id is the lowercased Name under the "excel.constants." prefix, and TypeId
            ' returns the identical string.
            Return "excel.constants.xlvisualcursor"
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
            ' These ids repeat SubjectTypeIds and ResultTypeIds; both places must change together.
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' No argument may be present for this action to apply.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' xlTransparentResolver and xlVeryHiddenResolver return the same 2, so the integer
            ' alone does not show which of the three names a script used.
            Dim result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
