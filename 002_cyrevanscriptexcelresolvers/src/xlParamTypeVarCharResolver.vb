' Resolves the script member xlParamTypeVarChar on an ExcelXlParameterDataTypeType subject to the
' integer 12. The resolver is exported as an IElementResolver, and InitializeMetadata registers
' its single action. That action handles only parameterless access, stores the constant in the
' accessor and marks it resolved.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common


''' <summary>
''' This export is what lets composition find the resolver as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlParamTypeVarCharResolver
    Inherits AbstractExcelResolver

#Region "action_noparam"

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keep these ids identical to SubjectTypeIds and ResultTypeIds, since the action and
            ' the resolver describe the same types.
            MyBase.New("noparam", attributes, ExcelXlParameterDataTypeType.Id,
                        IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                    ' Only an access with no parameters is accepted. Any arguments give False.
                    If accessor.Has0Params Then
                        Return True
                    End If
                    Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                ' The constant is 12. The accessor receives IntegerType.Result(12), resolved is
                ' set True, and accessor.result is returned.
                Dim result = IntegerType.Result(12)
                accessor.result = result
                accessor.resolved = True
                Return accessor.result
        End Function

    End Class

#End Region

    Protected Overrides Sub InitializeMetadata()
        ' One action, flagged StaticMember, is the sole entry added to _actions.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.StaticMember)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlParamTypeVarChar"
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
            ' The shared Id is also what TypeId returns, so both always match.
            Return "excel.xlparameterdatatype.xlparamtypevarchar"
        End Get
    End Property
   
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' As with the rest of this group, the image key is "constant".
            Return "constant"
        End Get
    End Property


End Class
