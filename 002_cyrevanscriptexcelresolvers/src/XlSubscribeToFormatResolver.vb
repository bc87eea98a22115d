' Adds a script element, XlSubscribeToFormat, that resolves on an ExcelType subject with no
' arguments to a Result typed as ExcelXlSubscribeToFormatType. MEF discovers the class through its
' IElementResolver export. InitializeMetadata registers one action: its CanHandle accepts only
' zero-argument access, and its Execute stores the result on the accessor.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class XlSubscribeToFormatResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Passes 0 as the attributes, unlike the constant resolvers typed on this id, which pass
        ' ResolverActionAttributes.Constant.
        _actions.Add(New action_noparam(0))

    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids here match SubjectTypeIds and ResultTypeIds below, so
            ' change them together.
            MyBase.New("noparam", attributes, [ExcelType].Id, [ExcelXlSubscribeToFormatType].Id)
        End Sub

    
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The Result carries a type id but no value; that id is the SubjectTypeIds of
            ' xlSubscribeToPictureResolver and xlSubscribeToTextResolver.
            Dim r As New Result
            r.TypeId = [ExcelXlSubscribeToFormatType].Id
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


#Region "Metadata"

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlSubscribeToFormat"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As [String]
        Get
            Return [ExcelXlSubscribeToFormatType].Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As [String]
        Get
            Return [ExcelType].Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            ' Member constants extend this string, e.g.
            ' excel.xlsubscribetoformat.xlsubscribetotext.
            Return "excel.xlsubscribetoformat"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xlsubscribetoformat"
        End Get
    End Property

#End Region
End Class
