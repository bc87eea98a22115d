' Resolves the xlListDataTypeChoiceMulti member of an ExcelXlListDataTypeType value to the integer
' 7. It follows the same constant pattern as its siblings Checkbox (9) and Choice (6). It has one
' Hidden, parameterless action that writes a fixed integer onto the accessor and returns it.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class xlListDataTypeChoiceMultiResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action is Hidden, consistent with the other list-data-type members.
        _actions.Add(New action_noparam(ResolverActionAttributes.Hidden))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlListDataTypeChoiceMulti"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' This resolver produces an integer.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' It shares the list-data-type subject with Checkbox and Choice.
            Return ExcelXlListDataTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id is the excel.xllistdatatype prefix followed by the lowercased member name.
            Return "excel.xllistdatatype.xllistdatatypechoicemulti"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' TypeId is tied to the static Id, so the two stay identical.
            Return xlListDataTypeChoiceMultiResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids repeat the resolver's own properties.
            MyBase.New("noparam", attributes, ExcelXlListDataTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only zero-parameter access is accepted.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Each accepted call returns a new integer result holding 7, regardless of the
            ' resolver, scope or context.
            Dim result = IntegerType.Result(7)

            ' The result is stored first and flagged resolved afterwards; the same object is
            ' returned.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
