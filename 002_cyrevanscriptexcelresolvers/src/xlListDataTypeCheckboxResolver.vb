' Resolves the xlListDataTypeCheckbox member of an ExcelXlListDataTypeType value to the integer 9.
' A single Hidden action handles only parameterless access and builds a fresh IntegerType result
' without reading scope or context. Its subject type is shared with the Choice and ChoiceMulti
' resolvers, which return 6 and 7 respectively.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class xlListDataTypeCheckboxResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Hidden, like every list-data-type constant here.
        _actions.Add(New action_noparam(ResolverActionAttributes.Hidden))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlListDataTypeCheckbox"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result type is declared as an integer.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Its subject is ExcelXlListDataTypeType rather than the Excel type, so it resolves on
            ' values of that type.
            Return ExcelXlListDataTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id nests under excel.xllistdatatype.
            Return "excel.xllistdatatype.xllistdatatypecheckbox"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlListDataTypeCheckboxResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' This member uses the shared "constant" image key.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The constructor ids mirror SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, ExcelXlListDataTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' With any arguments, this action returns False.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Traced: a bare access gives an integer result of 9, the same number
            ' xlLinkStatusSourceOpen returns under a different subject type.
            Dim result = IntegerType.Result(9)

            ' The result is placed on the accessor and marked resolved, then returned.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
