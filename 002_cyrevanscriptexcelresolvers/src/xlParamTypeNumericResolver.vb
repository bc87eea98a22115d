' Maps the script member xlParamTypeNumeric, on an ExcelXlParameterDataTypeType subject, to the
' integer 2. The resolver is exported as an IElementResolver, and its InitializeMetadata sets up
' one action. That action handles only a parameterless access, placing the constant in the
' accessor's result and flagging the accessor resolved.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common


''' <summary>
''' With this export the resolver is available to composition as an IElementResolver without further
''' wiring.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlParamTypeNumericResolver
    Inherits AbstractExcelResolver

#Region "action_noparam"

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The action's subject and result ids mirror the resolver's SubjectTypeIds and
            ' ResultTypeIds and must change together with them.
            MyBase.New("noparam", attributes, ExcelXlParameterDataTypeType.Id,
                        IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                    ' An access that carries any parameter is refused, because only Has0Params
                    ' yields True.
                    If accessor.Has0Params Then
                        Return True
                    End If
                    Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                ' For this member the value is 2. The accessor holds IntegerType.Result(2) and is
                ' marked resolved, and that held value is returned.
                Dim result = IntegerType.Result(2)
                accessor.result = result
                accessor.resolved = True
                Return accessor.result
        End Function

    End Class

#End Region

    Protected Overrides Sub InitializeMetadata()
        ' Only the one StaticMember action is added to _actions.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.StaticMember)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlParamTypeNumeric"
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
            ' This is the shared form of the resolver's id. TypeId hands back the same text for an
            ' instance.
            Return "excel.xlparameterdatatype.xlparamtypenumeric"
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


End Class
