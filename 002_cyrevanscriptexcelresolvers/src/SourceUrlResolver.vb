Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.excel.annotations

''' <summary>
''' Exposes the source address of an XML data binding as a string. Only reading is handled here.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class SourceUrlResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the one action this resolver offers. The action carries the same subject and
    ''' result type ids as the properties below, so both describe an XML data binding going in and a
    ''' string coming out.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' ResolverActionAttributes.None adds the action with no extra attributes.
        Dim xmldatabinding = New action_xmldatabinding_sourceurl(ResolverActionAttributes.None)
        _actions.Add(xmldatabinding)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SourceUrl"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXmlDataBindingType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so other code can use this resolver's id without an instance; TypeId returns this
    ''' same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.sourceurl"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "sourceurl"
        End Get
    End Property

    Public Class action_xmldatabinding_sourceurl
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the action name, its attributes, the subject type id and the result type id,
            ' in that order.
            MyBase.New("xmldatabinding", attributes, ExcelXmlDataBindingType.Id, StringType.Id)
        End Sub

        ''' <summary>
        ''' Decides by the type id of the previous step's result alone; the resolver, scope and
        ''' context arguments are not consulted.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' XML data bindings are the only subject this resolver accepts.
            If accessor.prev.result.TypeId = ExcelXmlDataBindingType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            ' Obj is the value held by the previous step's result, which CanHandle has required to
            ' be an XML data binding.
            Dim obj = accessor.prev.result.Obj

            ' No check or trimming is applied before wrapping; whatever Excel returns becomes
            ' the string result.
            Dim res = obj.SourceUrl
            ' The wrapped string is stored on the accessor and also returned, so callers get the
            ' same object either way.
            accessor.result = StringType.Result(res)
            ' Set only after the result is assigned, so the flag never marks an accessor that has
            ' no result.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
