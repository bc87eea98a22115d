' Resolves the xlListDataTypeChoice member of an ExcelXlListDataTypeType value to the integer 6.
' Like its siblings Checkbox and ChoiceMulti, it exposes one Hidden action that accepts only
' parameterless access and returns a fixed IntegerType result. The shared subject type groups
' these three members together.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class xlListDataTypeChoiceResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' This member is registered as Hidden.
        _actions.Add(New action_noparam(ResolverActionAttributes.Hidden))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlListDataTypeChoice"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The declared result type is an integer, matching what Execute builds.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the list-data-type id, the same one the Checkbox and ChoiceMulti
            ' resolvers use.
            Return ExcelXlListDataTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The dotted id places this member under excel.xllistdatatype.
            Return "excel.xllistdatatype.xllistdatatypechoice"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlListDataTypeChoiceResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The image key "constant" is common to the fixed-value members.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' These subject and result ids must agree with SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlListDataTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any parameters make this action inapplicable.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Worked case: a bare access yields 6, one less than the ChoiceMulti sibling's 7.
            Dim result = IntegerType.Result(6)

            ' The accessor receives the result and the resolved flag, and that same result is
            ' returned.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
