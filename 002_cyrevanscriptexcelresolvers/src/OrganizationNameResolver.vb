' Reads the OrganizationName property of an Excel application object inside the script engine. The
' resolver declares the Excel application type as its subject and the string type as its result.
' InitializeMetadata registers its single action, which accepts an element only when the preceding
' element resolved to an Excel application. That action then reads the property through late
' binding and stores a string result on the accessor. The action only reads and has no assignment
' path.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported through MEF under the IElementResolver contract, so a composition container can
''' discover it alongside the other resolvers.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class OrganizationNameResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()

        ' ------------------------------------------
        ' $this.name: OrganizationName
        ' $this.description: 返回或设置营业地址。
        ' $this.link: v-83564.htm#applicationorganizationname
        ' ------------------------------------------

        ' -----------------------------
        ' $method.name: application
        '  no operand.
        ' $returns: organizationname
        ' -----------------------------
        Dim action_application_organizationname As New action_application_organizationname(0)
        ' Adding the action to the inherited _actions list is what makes it available through this
        ' resolver; the action is built with attribute value 0.
        Me._actions.Add(action_application_organizationname)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "OrganizationName"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so callers can use this resolver's type id without an instance; TypeId returns the
    ''' same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.organizationname"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "organizationname"
        End Get
    End Property

    Public Class action_application_organizationname
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
           ByVal scope As Scope, _
           ByVal context As ElementContext, _
           ByVal accessor As ElementAccessor) As Boolean

            ' Only a preceding result whose TypeId equals the Excel application type id qualifies;
            ' any other type makes this action decline.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
            ByVal scope As Scope, _
            ByVal context As ElementContext, _
            ByVal accessor As ElementAccessor) As Object

            Dim application As Object = accessor.prev.result.Obj
            ' Late-bound access on Object: the property is looked up at run time, so an object
            ' without OrganizationName fails only at this point.
            Dim retVal As Object = application.OrganizationName

            ' Storing the wrapped string and setting resolved marks this element as done; the same
            ' result is also returned to the caller.
            accessor.result = StringType.Result(CStr(retVal))
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class
End Class
