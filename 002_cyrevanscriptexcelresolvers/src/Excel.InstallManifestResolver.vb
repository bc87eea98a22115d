' Lets scripts call InstallManifest on an Excel XmlNamespaces object with either one or two
' arguments. InitializeMetadata declares one action with a Path parameter of string type and an
' InstallForAllUsers parameter of object type. The action accepts a step only when the previous
' result has the XmlNamespaces type id. Execute parses whichever arguments the accessor carries
' and invokes the method late-bound. The resolver's declared result type is Empty.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' Converter = InstallManifest
''' Result = Empty
''' Type ID = excel.installmanifest
<Export(GetType(IElementResolver))> _
Public Class InstallManifestResolver
    Inherits AbstractExcelResolver

#Region "Constants"
    ''' <summary>
    ''' The value 0 is passed to the action constructor and is the only attributes value used here.
    ''' </summary>
    Const ATTRS_ACTION_XMLNAMESPACES_INSTALLMANIFEST As ResolverActionAttributes = 0
#End Region

#Region "Overrides"
    Protected Overrides Sub InitializeMetadata()
        Dim Action1 As New action_xmlnamespaces_installmanifest(ATTRS_ACTION_XMLNAMESPACES_INSTALLMANIFEST)


        ' Path is declared first and InstallForAllUsers second, matching the order in which
        ' Execute passes param1 and param2 to InstallManifest.
        Action1.Add(New ElementResolverParameter("Path", StringType.Id, False))
        Action1.Add(New ElementResolverParameter("InstallForAllUsers", ObjectType.Id, False))
        Me._actions.Add(Action1)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "InstallManifest"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXmlNamespacesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.installmanifest"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "installmanifest"
        End Get
    End Property

#End Region

    Public Class action_xmlnamespaces_installmanifest
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("xmlnamespaces", attributes, ExcelXmlNamespacesType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id decides; the other arguments play no part.
            If accessor.prev.result.TypeId = ExcelXmlNamespacesType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' Has1Params is tested before Has2Params, so a step that satisfies it passes param1
            ' alone; every argument goes through ScriptUtils.ParseAccessorParam before the
            ' late-bound call.
            If accessor.Has1Params Then
                Dim instance = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                instance.InstallManifest(arg1)
                ' Anything InstallManifest returns is not kept; the step's result is the
                ' XmlNamespaces value the call was made on.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim instance = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                instance.InstallManifest(arg1, arg2)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            ' When neither the one- nor the two-parameter test holds, no call is made and resolved
            ' is not set here. Whatever accessor.result already held is returned.
            Return accessor.result
        End Function
    End Class


End Class
