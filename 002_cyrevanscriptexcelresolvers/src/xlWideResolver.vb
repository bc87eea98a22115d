' Resolves the name xlWide, used on an ExcelConstantsType subject, to the fixed integer 3. The MEF
' export registers the class as an IElementResolver. InitializeMetadata adds one Constant action.
' That action's CanHandle admits only zero-argument access, and its Execute wraps 3 with
' IntegerType.Result, stores it on the accessor and flags the accessor resolved before returning
' the value.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

' ***********************************************************************************************************
' xlWide Constant
' ***********************************************************************************************************

' xlWide specifies the widest width for a structure should be cleared.
<Export(GetType(IElementResolver))>
Public Class xlWideResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' MEF instantiates the part via this parameterless constructor, which does no setup.
    ''' </summary>
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlWide"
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
            ' The Id is the lowercased Name after an "excel.constants." prefix, and TypeId yields
            ' the same string.
            Return "excel.constants.xlwide"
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
            ' The subject and result ids here must track SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' This action declines any access with arguments.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' xlTriangleResolver and xlWorksheetCellResolver also give 3, so results from these
            ' names compare equal.
            Dim result = IntegerType.Result(3)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
