' Lets a script read XlApplyNamesOrder from an Excel element, producing an element typed
' ExcelXlApplyNamesOrderType.Id that carries no value. InitializeMetadata registers the single
' nested action. Its CanHandle admits only parameterless access, and its Execute builds the typed
' Result and records it on the accessor. The xlColumnThenRow and xlRowThenColumn resolvers take
' this type id as their subject, so their constants are read from the element made here.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes the class under the IElementResolver contract, so a
''' composition container gathers it with the other resolvers.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlApplyNamesOrderResolver : Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Passes the zero value of ResolverActionAttributes, where the constant resolvers pass
        ' ATTRIBUTE_GET.
        Dim action1 As New action_noparam(CType(0, ResolverActionAttributes))
        Me._actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' These ids match SubjectTypeIds and ResultTypeIds below, in that order, so change
            ' both places together.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlApplyNamesOrderType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver _
                                 , ByVal scope As Scope _
                                 , ByVal context As ElementContext _
                                 , ByVal accessor As ElementAccessor) As Boolean
            ' Zero parameters gives True and any argument gives False, so Execute never receives
            ' arguments.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ' [Property, ReadOnly] XlApplyNamesOrder Excel As Application 

        Public Overrides Function Execute(ByVal resolver As IElementResolver _
                               , ByVal scope As Scope _
                               , ByVal context As ElementContext _
                               , ByVal accessor As ElementAccessor) As Object
            ' get XlApplyNamesOrder and create element
            Dim rtn As Common.Result
            rtn = New common.Result()
            ' Only the type id is set; the result holds no value.
            rtn.TypeId = ExcelXlApplyNamesOrderType.Id
            accessor.result = rtn
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlApplyNamesOrder"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlApplyNamesOrderType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' TypeId returns this same string, so the shared id and the instance id cannot differ.
            Return "excel.xlapplynamesorder"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xlapplynamesorder"
        End Get
    End Property

End Class
