' Exposes the MakeConnection method of OLE DB connections and pivot caches to script, through one
' resolver exported to MEF as an IElementResolver. InitializeMetadata registers one action per
' subject type. Each action's CanHandle tests the previous result's type id. Execute invokes the
' method by late binding and yields an empty result, which is why ResultTypeIds declares
' EmptyType.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MakeConnectionResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Action for subjects typed ExcelOLEDBConnectionType.Id. The pivot cache action below differs
    ''' only in that id and its label.
    ''' </summary>
    Public Class action_oledbconnection_makeconnection
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' EmptyType.Id is the declared result, matching the EmptyType.Result() that Execute
            ' returns.
            MyBase.New("oledbconnection", attributes, ExcelOLEDBConnectionType.Id, _
                        EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelOLEDBConnectionType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            ' Execute does not look at isSettingValue, so every call, whether a read or an
            ' assignment, invokes MakeConnection on the subject.
            Dim srcObj As Object = accessor.prev.result.Obj
            ' Late-bound call on the Object-typed subject. The method is found at run time, and
            ' any exception it raises leaves Execute before resolved is set.
            srcObj.MakeConnection()
            ' The chain continues from an empty result rather than the subject, so the next
            ' element sees EmptyType.Id as the previous type. Neither action here accepts that
            ' type.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Same invocation, selected when the previous result is typed as a pivot cache.
    ''' </summary>
    Public Class action_pivotcache_makeconnection
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, _
                        EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotCacheType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            Dim srcObj As Object = accessor.prev.result.Obj
            srcObj.MakeConnection()
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()

        ' The two actions test different type ids, so at most one of them accepts a given subject.
        Dim oledbConnectionAction As New action_oledbconnection_makeconnection(ResolverActionAttributes.None)
        Me._actions.Add(oledbConnectionAction)
        Dim pivotCacheAction As New action_pivotcache_makeconnection(ResolverActionAttributes.None)
        Me._actions.Add(pivotCacheAction)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MakeConnection"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Both subject ids, comma-joined with no spaces, in the same order the actions are
            ' added.
            Return ExcelOLEDBConnectionType.Id + "," + ExcelPivotCacheType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "excel.makeconnection"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "makeconnection"
        End Get
    End Property

End Class
