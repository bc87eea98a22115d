' Exposes xlSubscribeToPicture, a no-argument constant of ExcelXlSubscribeToFormatType whose value
' is the integer -4147. MEF locates it via the IElementResolver export, and InitializeMetadata
' adds a single Constant-flagged action. CanHandle limits that action to zero-parameter access,
' and Execute wraps the number with IntegerType.Result, sets it on the accessor with resolved True
' and returns it.
Imports cyrevan.script.common


<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlSubscribeToPictureResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))

    End Sub


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is the type produced by XlSubscribeToFormatResolver; keep it and
            ' IntegerType.Id in line with the metadata.
            MyBase.New("noparam", attributes, [ExcelXlSubscribeToFormatType].Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any supplied argument makes this return False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The Result holds -4147, while xlSubscribeToText on the same subject holds -4158.
            Dim r As Result = IntegerType.Result(-4147)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


#Region "Metadata"

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlSubscribeToPicture"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As [String]
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As [String]
        Get
            Return [ExcelXlSubscribeToFormatType].Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            ' Built from the parent id excel.xlsubscribetoformat.
            Return "excel.xlsubscribetoformat.xlsubscribetopicture"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

#End Region
End Class
