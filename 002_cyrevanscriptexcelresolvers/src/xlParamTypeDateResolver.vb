' Supplies a fixed integer for the script member xlParamTypeDate when it is read from a value of
' type ExcelXlParameterDataTypeType. The resolver is exported as an IElementResolver, and
' InitializeMetadata registers a single nested action. When that action's CanHandle accepts a
' zero-argument access, Execute writes the constant 9 into the accessor.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common


''' <summary>
''' The Export attribute from System.ComponentModel.Composition publishes this class under the
''' IElementResolver contract, so a composition catalog can discover it without a hand-written
''' registration.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlParamTypeDateResolver
    Inherits AbstractExcelResolver

#Region "action_noparam"

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids given here mirror SubjectTypeIds and ResultTypeIds below.
            ' If one side changes and the other does not, the action and the resolver describe
            ' different types.
            MyBase.New("noparam", attributes, ExcelXlParameterDataTypeType.Id,
                        IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                    ' Only a bare access qualifies. Any access that carries parameters gets False.
                    If accessor.Has0Params Then
                        Return True
                    End If
                    Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                ' Example: a zero-argument access yields IntegerType.Result(9). It is stored on
                ' the accessor, resolved is set to True, and the stored value is returned.
                Dim result = IntegerType.Result(9)
                accessor.result = result
                accessor.resolved = True
                Return accessor.result
        End Function

    End Class

#End Region

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.StaticMember)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlParamTypeDate"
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
            Return "excel.xlparameterdatatype.xlparamtypedate"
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
