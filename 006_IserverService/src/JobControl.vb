'simple class to put jobs in the queue
Public Class JobControl
    'logger
    Private logger As AgentLogger
    'jobqueue
    Private jobQ As Queue = Queue.Synchronized(New System.Collections.Queue(16))

    'last job submitted
    Private lastJobSubmitted As Job

    'jobid
    Private jobID As Integer

    ' instance creator
    Public Sub New(ByVal l As AgentLogger)
        logger = l
    End Sub

    Public Sub SubmitJob(ByVal type As CaltaVik.Enums.MiteniaNotifyMessageType, Optional ByVal message As String = "")
        ' A job is skipped only while the queue is non-empty and its type and message both match
        ' the last job submitted. Once the queue drains, the same job is accepted again.
        If jobQ.Count = 0 OrElse (Not type = lastJobSubmitted.type Or Not message = lastJobSubmitted.message) Then
            ' create the new job
            Dim job As New Job
            job.id = jobID
            jobID += 1
            job.type = type
            job.message = message

            ' enqueue the new job
            jobQ.Enqueue(job)
            logger.log("job enqueued: id=" & job.id.ToString & "; type=" & job.type.ToString & "; msg=" & job.message, "SubmitJob()", EventLogEntryType.Information, False)

            ' save reference to this job
            lastJobSubmitted = job
        End If
        
    End Sub
    ''' <summary>
    ''' Queues the standard set in this order. Each job differs in type from the one before, so only
    ''' the first can be dropped as a repeat.
    ''' </summary>
    Public Sub DropDefaultJobs()
        SubmitJob(CaltaVik.Enums.MiteniaNotifyMessageType.UpdateTimer)
        SubmitJob(CaltaVik.Enums.MiteniaNotifyMessageType.TrunkDataDownload)
        SubmitJob(CaltaVik.Enums.MiteniaNotifyMessageType.UpdateDownload)
        SubmitJob(CaltaVik.Enums.MiteniaNotifyMessageType.MergeRecords, "objAvail")
        SubmitJob(CaltaVik.Enums.MiteniaNotifyMessageType.TableUpload)
        SubmitJob(CaltaVik.Enums.MiteniaNotifyMessageType.LastAgentCycleUpdate)
    End Sub

    ''' <summary>
    ''' An empty queue returns Nothing and restarts numbering at 0, so ids are unique only until the
    ''' queue next drains.
    ''' </summary>
    Public Function Dequeue() As Job
        ' declare a job to return
        Dim job As Job

        ' check the queue
        If jobQ.Count = 0 Then
            ' reset id
            jobID = 0
            ' return nothing
            Return Nothing
        End If

        ' grab the next item from the queue
        job = jobQ.Dequeue

        ' return the result
        Return job
    End Function
End Class
Public Class Job
    ' public members for entire class

    ' job id - specific to this application
    Public id As Integer
    ' enum types for easier logic
    Public type As CaltaVik.Enums.MiteniaNotifyMessageType
    Public message As String

    Public Sub New()
    End Sub

End Class
