' Supplies the integer 5 for the script member xlParamTypeSmallInt read on an
' ExcelXlParameterDataTypeType value. The resolver is exported as an IElementResolver, and
' InitializeMetadata adds its one action. That action takes only a parameterless access and
' records the constant on the accessor, marking the accessor resolved.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common


''' <summary>
''' The Export attribute makes this resolver discoverable under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlParamTypeSmallIntResolver
    Inherits AbstractExcelResolver

#Region "action_noparam"

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keep these ids equal to SubjectTypeIds and ResultTypeIds below, since both describe
            ' the same subject and result types.
            MyBase.New("noparam", attributes, ExcelXlParameterDataTypeType.Id,
                        IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                    ' Parameters of any count above zero cause a False answer.
                    If accessor.Has0Params Then
                        Return True
                    End If
                    Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                ' The constant here is 5. IntegerType.Result(5) lands in accessor.result, resolved
                ' is set True, and the value is returned.
                Dim result = IntegerType.Result(5)
                accessor.result = result
                accessor.resolved = True
                Return accessor.result
        End Function

    End Class

#End Region

    Protected Overrides Sub InitializeMetadata()
        ' Registers the single StaticMember action in _actions. The resolver has no other action.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.StaticMember)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlParamTypeSmallInt"
        End Get
    End Property





    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlParameterDataTypeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            ' Shared id in lower case. TypeId returns it so the two never drift apart.
            Return "excel.xlparameterdatatype.xlparamtypesmallint"
        End Get
    End Property
   
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The image key "constant" is shared by all resolvers of this kind.
            Return "constant"
        End Get
    End Property


End Class
