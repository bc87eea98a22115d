' Resolves the parameterless constant xlColorIndexAutomatic, whose subject is
' ExcelXlColorIndexType.Id, the result type of the XlColorIndex element, to a fixed integer. A
' script reaches it through Excel, then XlColorIndex. The single action accepts only calls without
' arguments and always yields the same negative number.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class xlColorIndexAutomaticResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        'For Constant
        Dim noparam As New action_noparam(128UI)
        ' The 128UI attribute is shared by all constant resolvers here.
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlColorIndexAutomatic"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Must match XlColorIndexResolver's ResultTypeIds for this constant to follow from the
            ' XlColorIndex element.
            Return ExcelXlColorIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcolorindex.xlcolorindexautomatic"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlColorIndexType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Any argument makes this return False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Worked case: xlColorIndexAutomatic resolves to IntegerType.Result(-4105). A negative
            ' literal is passed straight through.
            Dim result As Result = IntegerType.Result(-4105)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
