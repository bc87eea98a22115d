' Answers the script member xlParamTypeFloat on an ExcelXlParameterDataTypeType value with the
' integer 6. The class is exported as an IElementResolver. Its InitializeMetadata adds the one
' nested action, which handles only parameterless access and puts its result on the accessor it
' receives.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class xlParamTypeFloatResolver
    Inherits AbstractExcelResolver

#Region "action_noparam"

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject id here must stay equal to SubjectTypeIds and the result id to
            ' ResultTypeIds, since both sides name the same types.
            MyBase.New("noparam", attributes, ExcelXlParameterDataTypeType.Id,
                        IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                    ' A member access with arguments is not handled here. CanHandle returns True
                    ' only for Has0Params.
                    If accessor.Has0Params Then
                        Return True
                    End If
                    Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                ' The value written is IntegerType.Result(6). The accessor is marked resolved, and
                ' its result is returned.
                Dim result = IntegerType.Result(6)
                accessor.result = result
                accessor.resolved = True
                Return accessor.result
        End Function

    End Class

#End Region

    Protected Overrides Sub InitializeMetadata()
        ' The action is built with ResolverActionAttributes.StaticMember and added to _actions. No
        ' other action exists for this resolver.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.StaticMember)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlParamTypeFloat"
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
            ' Shared identifier for this resolver, in lower case. TypeId returns it unchanged, so
            ' the instance and the type agree.
            Return "excel.xlparameterdatatype.xlparamtypefloat"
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
