' Provides read access to the MaxCharacters value of a list data format object, returned as an
' Integer result. The exported resolver registers one action. Its CanHandle accepts only a
' previous result of ExcelListDataFormatType. Execute reads the property late-bound from that
' object. Execute has no isSettingValue branch, so an assignment in a script also ends up as a
' read.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MaxCharactersResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act1 = New action_listdataformat_maxcharacters(ResolverActionAttributes.None)
        Me._actions.Add(act1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MaxCharacters"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelListDataFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.maxcharacters"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return MaxCharactersResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "maxcharacters"
        End Get
    End Property

    Public Class action_listdataformat_maxcharacters
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listdataformat", attributes, ExcelListDataFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any subject whose type id differs from ExcelListDataFormatType.Id is rejected.
            If accessor.prev.result.TypeId = ExcelListDataFormatType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' prev.result.Obj is the object produced by the previous element. Because x is
            ' declared as Object, MaxCharacters is resolved by name at run time.
            Dim x = accessor.prev.result.Obj
            Dim y = x.MaxCharacters
            ' IntegerType.Result wraps whatever the late-bound read returned; there is no range
            ' check at this point.
            accessor.result = IntegerType.Result(y)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


End Class
