Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exposes msoSyncErrorUnknownDownload as a parameterless constant of the sync error group;
''' scripts get the integer 10.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoSyncErrorUnknownDownloadResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers a single action, so action_noparam's CanHandle and Execute pair is the only
    ''' behaviour this resolver contributes beyond its descriptive properties.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Flagged Constant: Execute reads nothing from scope, context or accessor input, so
        ' every call yields the same value.
        Dim noparam_action = New action_noparam(ResolverActionAttributes.Constant)
        ' Nothing else in this class keeps a reference to the action; it is reachable only through
        ' the inherited _actions list.
        _actions.Add(noparam_action)
    End Sub

    ''' <summary>
    ''' This mixed-case spelling is what scripts write; the Id below is the same text lower-cased
    ''' behind the group prefix.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoSyncErrorUnknownDownload"
        End Get
    End Property

    ''' <summary>
    ''' A single id string despite the plural property name; every resolver in this file returns
    ''' IntegerType.Id here, because every Execute builds its value with IntegerType.Result.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Resolvers in this file use one of three groups here: sync error, sync status or sync event.
    ''' This one and the next three use the error group.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoSyncErrorTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' Group prefix followed by the lower-cased Name, so "msoSyncErrorUnknownDownload" becomes
    ''' "msosyncerrorunknowndownload" after the dot; keep the two in step when renaming.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msosyncerrortype.msosyncerrorunknowndownload"
        End Get
    End Property

    ''' <summary>
    ''' TypeId forwards to the Shared Id, so code that holds only the class name and code that holds
    ''' an instance read the same string.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Every resolver in this file returns this same key, which lines up with the Constant flag its
    ''' InitializeMetadata passes to action_noparam.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Each resolver nests its own action_noparam. The outer class qualifies each one, so the
    ''' repeated name causes no clash, but an edit to one copy does not reach the others.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        ''' <summary>
        ''' The attributes value arrives from InitializeMetadata and is passed through unchanged,
        ''' together with the fixed action name "noparam".
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result ids here must agree with SubjectTypeIds and ResultTypeIds
            ' above.
            MyBase.New(
                "noparam", attributes,
                OfficeMsoSyncErrorTypeType.Id,
                IntegerType.Id
            )
        End Sub

        ''' <summary>
        ''' The resolver, scope and context arguments are not consulted; the answer depends on the
        ''' accessor's Has0Params flag and nothing else.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a bare reference with no arguments is accepted; a call with any parameters
            ' is declined.
            If (accessor.Has0Params) Then
                Return True
            End If
            ' Returning False is the only way this action refuses a reference; no exception is
            ' raised for a call that carries arguments.
            Return False
        End Function

        ''' <summary>
        ''' Has0Params is not checked again here, so this method relies on CanHandle having accepted
        ''' the accessor first; called directly with arguments it would still produce 10.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The error values here are 7, 8, 9, 10 and 16, and the same integers recur in the
            ' event and status groups, so the group is known from SubjectTypeIds, not from the
            ' number.
            Dim result = IntegerType.Result(10)

            ' The result is stored on the accessor and the accessor marked resolved before
            ' returning, the same sequence every resolver here follows.
            accessor.result = result
            ' Assigning result before raising the flag means the value is already in place on the
            ' accessor by the time resolved reads True.
            accessor.resolved = True
            ' Returning accessor.result rather than the local gives the caller the very object
            ' just stored on the accessor.
            Return accessor.result
        End Function
    End Class

End Class


''' <summary>
''' Exposes msoSyncErrorVirusDownload as a parameterless constant of the sync error group;
''' scripts get the integer 8.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoSyncErrorVirusDownloadResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Same single-action registration as every resolver in this file, again flagged Constant.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noparam_action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(noparam_action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' This name belongs to the error group below, where it maps to 8.
            Return "msoSyncErrorVirusDownload"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Error group again. It matches the subject id passed to the base constructor in
    ''' action_noparam further down.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoSyncErrorTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' Group prefix followed by the lower-cased Name; keep it in step with Name when renaming.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            ' Worked example: "msoSyncErrorVirusDownload" lower-cased is
            ' "msosyncerrorvirusdownload", and appending that after "office.msosyncerrortype."
            ' gives this string.
            Return "office.msosyncerrortype.msosyncerrorvirusdownload"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        ''' <summary>
        ''' The third and fourth base arguments are the subject and result ids, in that order;
        ''' swapping them would register an action whose types disagree with this resolver's own
        ''' properties.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New(
                "noparam", attributes,
                OfficeMsoSyncErrorTypeType.Id,
                IntegerType.Id
            )
        End Sub

        ''' <summary>
        ''' Identical in every resolver here: True only for a reference written without arguments.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Like the other Execute methods, this one ignores parameters entirely, so any arguments
        ''' that got past CanHandle would have no effect on the 8 returned.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 8 is not used by any event or status resolver here, unlike 7 for the upload
            ' counterpart.
            Dim result = IntegerType.Result(8)

            ' The wrapped value, not the raw literal 8, is what lands on the accessor.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class


''' <summary>
''' Exposes msoSyncErrorUnknown as a parameterless constant of the sync error group; scripts get
''' the integer 16.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoSyncErrorUnknownResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registration is unchanged from the resolvers above; only the name, id and value distinguish
    ''' this class.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noparam_action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(noparam_action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Unlike the download and upload variants in this group, this name carries no
            ' direction, and neither does its Id below.
            Return "msoSyncErrorUnknown"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Error group, shared with the three error resolvers around it.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoSyncErrorTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' Worked example: lower-casing "msoSyncErrorUnknown" gives "msosyncerrorunknown", which
    ''' follows the "office.msosyncerrortype." prefix here.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msosyncerrortype.msosyncerrorunknown"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        ''' <summary>
        ''' The subject id passed here is the error group's, the same one SubjectTypeIds reports
        ''' above.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New(
                "noparam", attributes,
                OfficeMsoSyncErrorTypeType.Id,
                IntegerType.Id
            )
        End Sub

        ''' <summary>
        ''' Parameter count is the sole test; nothing about the subject or the context is checked.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' IntegerType.Result wraps the literal, and only that wrapped object is stored and
        ''' returned.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 16 is the largest value among these resolvers and does not follow on from the
            ' other error values.
            Dim result = IntegerType.Result(16)

            ' Stored on the accessor first so the flag set next never points at an empty result.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class


''' <summary>
''' Exposes msoSyncErrorVirusUpload as a parameterless constant of the sync error group; scripts
''' get the integer 7.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoSyncErrorVirusUploadResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' One action again, flagged Constant like the others.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noparam_action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(noparam_action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Upload counterpart of msoSyncErrorVirusDownload; the pair differ in value, 7 against
            ' 8.
            Return "msoSyncErrorVirusUpload"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Error group; SubjectTypeIds here and the subject id in action_noparam below must
            ' name the same type.
            Return OfficeMsoSyncErrorTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' Built as "office.msosyncerrortype." plus "msosyncerrorvirusupload", the lower-cased
            ' Name.
            Return "office.msosyncerrortype.msosyncerrorvirusupload"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        ''' <summary>
        ''' Same argument order as every action here: name, attributes, subject id, result id.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New(
                "noparam", attributes,
                OfficeMsoSyncErrorTypeType.Id,
                IntegerType.Id
            )
        End Sub

        ''' <summary>
        ''' A reference with arguments is declined here, before Execute is reached through this
        ''' action.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Among the error values returned in this file (10, 8, 16 and 7), 7 is the smallest.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 7 is also what msoSyncEventOffline returns; only the subject group tells the two
            ' apart.
            Dim result = IntegerType.Result(7)

            ' Result first, then the resolved flag, then the return: the order shared by every
            ' Execute in this file.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class


''' <summary>
''' Exposes msoSyncStatusConflict as a parameterless constant of the sync status group; scripts
''' get the integer 4.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoSyncStatusConflictResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The Constant flag fits here too, since the status value below does not vary.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noparam_action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(noparam_action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' First of the two status-group resolvers in this file; the other, msoSyncStatusError,
            ' returns 6.
            Return "msoSyncStatusConflict"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The status group, not the event group, even though the value matches
            ' msoSyncEventUploadSucceeded.
            Return OfficeMsoSyncStatusTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' Uses the msosyncstatustype prefix, so this Id and the group named by SubjectTypeIds
            ' agree.
            Return "office.msosyncstatustype.msosyncstatusconflict"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The status type takes the subject position here, where the event and error resolvers
            ' pass their own group ids.
            MyBase.New(
                "noparam", attributes,
                OfficeMsoSyncStatusTypeType.Id,
                IntegerType.Id
            )
        End Sub

        ''' <summary>
        ''' Same argument-free test as every other action here; the status group adds no extra
        ''' condition.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 4 is also what msoSyncEventUploadSucceeded returns; comparing against the wrong
            ' group's name still matches.
            Dim result = IntegerType.Result(4)

            ' The accessor now holds the wrapped 4; the flag on the next line marks it as final.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class


''' <summary>
''' Exposes msoSyncStatusError as a parameterless constant of the sync status group; scripts get
''' the integer 6.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoSyncStatusErrorResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Second status-group resolver; its registration is unchanged from the first.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noparam_action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(noparam_action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Within the status group this name maps to 6, two above msoSyncStatusConflict's 4.
            Return "msoSyncStatusError"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Status group, matching the subject id passed in action_noparam below.
            Return OfficeMsoSyncStatusTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' Worked example: "msoSyncStatusError" lower-cased is "msosyncstatuserror", placed
            ' after "office.msosyncstatustype.".
            Return "office.msosyncstatustype.msosyncstatuserror"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The status group id here must match SubjectTypeIds above for the action and its
            ' resolver to describe the same subject.
            MyBase.New(
                "noparam", attributes,
                OfficeMsoSyncStatusTypeType.Id,
                IntegerType.Id
            )
        End Sub

        ''' <summary>
        ''' Accepts only a bare reference, just as the other resolvers do.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 6 is also what msoSyncEventDownloadNoChange returns; the group comes from
            ' SubjectTypeIds.
            Dim result = IntegerType.Result(6)

            ' Wrapped 6 stored before the flag is raised, in the same order as the rest.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class


''' <summary>
''' Exposes msoSyncEventOffline as a parameterless constant of the sync event group; scripts get
''' the integer 7.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoSyncEventOfflineResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' First of the eight event-group resolvers in this file, each registering one Constant action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noparam_action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(noparam_action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' The only event name in this file without a download or upload direction; its value 7
            ' comes after both direction ranges.
            Return "msoSyncEventOffline"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Event group, shared by this resolver and the seven that follow.
            Return OfficeMsoSyncEventTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' Prefix "office.msosynceventtype." followed by "msosynceventoffline", the lower-cased
            ' Name.
            Return "office.msosynceventtype.msosynceventoffline"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The event group id goes in the subject position, matching SubjectTypeIds above.
            MyBase.New(
                "noparam", attributes,
                OfficeMsoSyncEventTypeType.Id,
                IntegerType.Id
            )
        End Sub

        ''' <summary>
        ''' No argument is accepted, so a reference written with parentheses and values is declined.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 7 is the highest event value here and also what msoSyncErrorVirusUpload returns.
            Dim result = IntegerType.Result(7)

            ' Stores the wrapped 7; the flag and return that follow mirror every other Execute
            ' here.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class


''' <summary>
''' Exposes msoSyncEventDownloadFailed as a parameterless constant of the sync event group;
''' scripts get the integer 2.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoSyncEventDownloadFailedResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Same one-action setup; the value is the only behaviour that differs.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noparam_action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(noparam_action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Download direction; its value 2 sits with 0, 1 and 6 among the download events.
            Return "msoSyncEventDownloadFailed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Event group, like the other download and upload events.
            Return OfficeMsoSyncEventTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' Group prefix followed by the lower-cased Name; keep it in step with Name when
            ' renaming.
            Return "office.msosynceventtype.msosynceventdownloadfailed"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Event group id in the subject position, IntegerType.Id as the result, as in the
            ' other event actions.
            MyBase.New(
                "noparam", attributes,
                OfficeMsoSyncEventTypeType.Id,
                IntegerType.Id
            )
        End Sub

        ''' <summary>
        ''' The test reads Has0Params once and does nothing else.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' 2 follows msoSyncEventDownloadSucceeded's 1 and precedes msoSyncEventUploadInitiated's
        ''' 3.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result = IntegerType.Result(2)

            ' Result stored before the resolved flag is set.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class


''' <summary>
''' Exposes msoSyncEventDownloadInitiated as a parameterless constant of the sync event group;
''' scripts get the integer 0.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoSyncEventDownloadInitiatedResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registration unchanged; this is the lowest event value in the file.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noparam_action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(noparam_action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Start of the download sequence: initiated 0, succeeded 1, failed 2.
            Return "msoSyncEventDownloadInitiated"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoSyncEventTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' Worked example: "msoSyncEventDownloadInitiated" lower-cased is
            ' "msosynceventdownloadinitiated", appended after "office.msosynceventtype.".
            Return "office.msosynceventtype.msosynceventdownloadinitiated"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result ids match the event group and IntegerType, as in the resolver's
            ' properties.
            MyBase.New(
                "noparam", attributes,
                OfficeMsoSyncEventTypeType.Id,
                IntegerType.Id
            )
        End Sub

        ''' <summary>
        ''' Same bare-reference rule as every action here.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 0 is this member's real value, so a zero result from this name does not mean an
            ' unset result.
            Dim result = IntegerType.Result(0)

            ' The wrapped 0 is stored like any other value; the resolved flag, not the number,
            ' shows that the result is set.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class


''' <summary>
''' Exposes msoSyncEventDownloadNoChange as a parameterless constant of the sync event group;
''' scripts get the integer 6.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoSyncEventDownloadNoChangeResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' One Constant action, registered the same way as the other event resolvers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noparam_action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(noparam_action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Last download event by value: 6 comes after the upload events 3 to 5 rather than
            ' next to the other download values.
            Return "msoSyncEventDownloadNoChange"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoSyncEventTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' Lower-cased Name "msosynceventdownloadnochange" behind the event group prefix.
            Return "office.msosynceventtype.msosynceventdownloadnochange"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject id must stay the event group's to agree with SubjectTypeIds.
            MyBase.New(
                "noparam", attributes,
                OfficeMsoSyncEventTypeType.Id,
                IntegerType.Id
            )
        End Sub

        ''' <summary>
        ''' A bare reference is the only form accepted.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 6 is also what msoSyncStatusError returns; the group comes from SubjectTypeIds.
            Dim result = IntegerType.Result(6)

            ' The wrapped 6 goes onto the accessor before resolved is set.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class


''' <summary>
''' Exposes msoSyncEventDownloadSucceeded as a parameterless constant of the sync event group;
''' scripts get the integer 1.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoSyncEventDownloadSucceededResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Unchanged single-action registration.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noparam_action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(noparam_action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Second download event, with value 1, between initiated (0) and failed (2).
            Return "msoSyncEventDownloadSucceeded"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoSyncEventTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' Built from the event prefix and "msosynceventdownloadsucceeded", the lower-cased
            ' Name.
            Return "office.msosynceventtype.msosynceventdownloadsucceeded"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same base arguments as the other event actions; only the enclosing class differs.
            MyBase.New(
                "noparam", attributes,
                OfficeMsoSyncEventTypeType.Id,
                IntegerType.Id
            )
        End Sub

        ''' <summary>
        ''' True only without arguments; nothing else is consulted.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The event values here run without a gap from 0 to 7, one per resolver.
            Dim result = IntegerType.Result(1)

            ' Stored, flagged and returned in the usual order.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class


''' <summary>
''' Exposes msoSyncEventUploadFailed as a parameterless constant of the sync event group;
''' scripts get the integer 5.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoSyncEventUploadFailedResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Same one-action setup as its neighbours.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noparam_action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(noparam_action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Last of the upload events, with value 5, after initiated (3) and succeeded (4).
            Return "msoSyncEventUploadFailed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoSyncEventTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' Prefix "office.msosynceventtype." plus the lower-cased Name
            ' "msosynceventuploadfailed".
            Return "office.msosynceventtype.msosynceventuploadfailed"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Event group subject and integer result, passed in the fixed order.
            MyBase.New(
                "noparam", attributes,
                OfficeMsoSyncEventTypeType.Id,
                IntegerType.Id
            )
        End Sub

        ''' <summary>
        ''' A reference with arguments gets False here.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Download events here are 0, 1, 2 and 6 and upload events 3, 4 and 5, so the two
            ' directions do not share values.
            Dim result = IntegerType.Result(5)

            ' Wrapped 5 stored before the flag.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class


''' <summary>
''' Exposes msoSyncEventUploadInitiated as a parameterless constant of the sync event group;
''' scripts get the integer 3.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoSyncEventUploadInitiatedResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registration unchanged from the other event resolvers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noparam_action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(noparam_action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Opens the upload sequence: initiated 3, succeeded 4, failed 5.
            Return "msoSyncEventUploadInitiated"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoSyncEventTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' Group prefix followed by the lower-cased Name; keep it in step with Name when
            ' renaming.
            Return "office.msosynceventtype.msosynceventuploadinitiated"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject id is the event group, matching SubjectTypeIds above.
            MyBase.New(
                "noparam", attributes,
                OfficeMsoSyncEventTypeType.Id,
                IntegerType.Id
            )
        End Sub

        ''' <summary>
        ''' Same parameter-count test as the rest.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 3 is the first upload value, directly after msoSyncEventDownloadFailed's 2.
            Dim result = IntegerType.Result(3)

            ' The result is stored before the flag, as everywhere in this file.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class


''' <summary>
''' Exposes msoSyncEventUploadSucceeded as a parameterless constant of the sync event group;
''' scripts get the integer 4.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoSyncEventUploadSucceededResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Last resolver in this file; its setup is the same single Constant action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noparam_action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(noparam_action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Middle upload event, with value 4, between initiated (3) and failed (5).
            Return "msoSyncEventUploadSucceeded"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoSyncEventTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' Lower-cased Name "msosynceventuploadsucceeded" behind the event group prefix.
            Return "office.msosynceventtype.msosynceventuploadsucceeded"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Event group in the subject position; the status resolver that shares the value 4
            ' passes the status group id here instead.
            MyBase.New(
                "noparam", attributes,
                OfficeMsoSyncEventTypeType.Id,
                IntegerType.Id
            )
        End Sub

        ''' <summary>
        ''' Only a bare reference is accepted, so arguments lead to False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 4 is also what msoSyncStatusConflict returns; only the subject group tells the
            ' two apart.
            Dim result = IntegerType.Result(4)

            ' Stores the wrapped 4 before resolved is set.
            accessor.result = result
            accessor.resolved = True
            ' Returns the same object now held on the accessor.
            Return accessor.result
        End Function
    End Class

End Class
