' Static helpers over one shared StackExchange.Redis connection for key, string and hash
' operations. The shared constructor reads CreateManager, which builds a Lazy connection factory
' from the fixed connection string, and then forces it to connect. Every helper asks GetDB for the
' database number passed in, which defaults to 0, and uses that. The generic string helpers write
' values as JSON with Newtonsoft.Json and read them back the same way. The async variants hand
' back the library's tasks without awaiting them.
Imports StackExchange.Redis
Imports Newtonsoft.Json
Public Class Redis


    Private Shared ReadOnly ConnectString As String = "127.0.0.1:6379,AllowAdmin=True,KeepAlive=180,Password=REDIS_PASSWORD"

    ''' <summary>
    ''' Created at most once, under Lock; the connection opens when its Value is first read.
    ''' </summary>
    Private Shared _lazyConnection As Lazy(Of ConnectionMultiplexer)

    Private Shared ReadOnly Lock As New Object()

    ''' <summary>
    ''' Filled by the shared constructor, but the helpers below go through GetDB instead.
    ''' </summary>
    Private Shared DB0 As IDatabase
    Private Shared Conn As ConnectionMultiplexer

    ''' <summary>
    ''' Runs once, before any shared member is used; if Connect throws here, the type initializer
    ''' fails and the class stays unusable for the process.
    ''' </summary>
    Shared Sub New()


        Conn = CreateManager.Value


        DB0 = Conn.GetDatabase(0)

    End Sub
    ''' <summary>
    ''' GetDatabase is called on every request; the number picks the logical database.
    ''' </summary>
    Private Shared Function GetDB(Optional redisDBType As Integer = 0) As IDatabase
        Return Conn.GetDatabase(redisDBType)


    End Function


    Private Shared Function GetManager(
                        Optional connectionString As String = Nothing) As Lazy(Of ConnectionMultiplexer)


        ' Null and empty both fall back to the class's fixed connection string.
        If String.IsNullOrEmpty(connectionString) Then

            connectionString = GetDefaultConnectionString()

        End If

        ' Connect is deferred until Value is read, which the shared constructor does immediately.
        Return New Lazy(Of ConnectionMultiplexer)(Function() ConnectionMultiplexer.Connect(connectionString))

    End Function
    Public Shared Function GetDefaultConnectionString() As String

        Return ConnectString

    End Function

    Private Shared ReadOnly Property CreateManager As Lazy(Of ConnectionMultiplexer)
        Get


            ' The unlocked check skips locking once the holder exists.
            If IsNothing(_lazyConnection) Then


                SyncLock Lock


                    ' The re-check under the lock stops a thread that waited on the lock from
                    ' replacing the holder the first thread built.
                    If Not IsNothing(_lazyConnection) Then


                        Return _lazyConnection


                    End If


                    _lazyConnection = GetManager()


                End SyncLock


            End If


            Return _lazyConnection


        End Get
    End Property


    Public Shared Function KeyRename(oldKey As String, newKey As String, Optional redisDBType As Integer = 0) As Boolean
        Dim _conn = GetDB(redisDBType)

        Return _conn.KeyRename(oldKey, newKey)

    End Function

    Public Shared Function KeyExists(key As String, Optional redisDBType As Integer = 0) As Boolean
        Dim _conn = GetDB(redisDBType)

        Return _conn.KeyExists(key)

    End Function

    Public Shared Function KeyExistsAsync(key As String, Optional redisDBType As Integer = 0) As Task(Of Boolean)
        Dim _conn = GetDB(redisDBType)

        Return _conn.KeyExistsAsync(key)

    End Function

    Public Shared Function KeyDelete(key As String, Optional redisDBType As Integer = 0) As Boolean

        Dim _conn = GetDB(redisDBType)

        Return _conn.KeyDelete(key)

    End Function

    Public Shared Function KeyDelete(key() As RedisKey, Optional redisDBType As Integer = 0) As Boolean

        Dim _conn = GetDB(redisDBType)

        ' The library returns how many keys were removed; deleting {"a","b"} when only "a" exists
        ' gives 1, so the result is True.
        Return _conn.KeyDelete(key) <> 0

    End Function

    Public Shared Function KeyDeleteAsync(key As String, Optional redisDBType As Integer = 0) As Task(Of Boolean)
        Dim _conn = GetDB(redisDBType)

        Return _conn.KeyDeleteAsync(key)

    End Function

    Public Shared Function KeyDeleteAsync(key() As RedisKey, Optional redisDBType As Integer = 0) As Task(Of Long)
        Dim _conn = GetDB(redisDBType)

        Return _conn.KeyDeleteAsync(key)

    End Function

    Public Shared Function StringGet(key As String, Optional redisDBType As Integer = 0) As String
        Dim _conn = GetDB(redisDBType)
        ' The RedisValue converts implicitly to String, so a missing key yields Nothing.
        Return _conn.StringGet(key)

    End Function

    Public Shared Function StringGet(Of T)(key As String, Optional redisDBType As Integer = 0) As T
        Dim _conn = GetDB(redisDBType)
        ' A missing key leaves str as Nothing, and malformed JSON makes deserializing throw; both
        ' end in the Catch, which returns the default of T, such as 0 for Integer.
        Dim str As String = _conn.StringGet(key)
        Try
            Dim result As T = JsonConvert.DeserializeObject(Of T)(str)
            Return result
        Catch ex As Exception
            Return Nothing

        End Try


    End Function

    ''' <summary>
    ''' A time of Nothing stores the value with no expiry; an existing value is overwritten.
    ''' </summary>
    Public Shared Function StringSet(key As String, value As String, Optional redisDBType As Integer = 0, Optional time As TimeSpan? = Nothing) As Boolean


        Dim _conn = GetDB(redisDBType)
        Return _conn.StringSet(key, value, time)
    End Function
    Public Shared Function StringSetAsync(key As String, value As String, Optional redisDBType As Integer = 0, Optional time As TimeSpan? = Nothing) As Task(Of Boolean)


        Dim _conn = GetDB(redisDBType)
        Return _conn.StringSetAsync(key, value, time)
    End Function

    Public Shared Function StringSet(Of T)(key As String, value As T, Optional redisDBType As Integer = 0, Optional time As TimeSpan? = Nothing) As Boolean


        Dim _conn = GetDB(redisDBType)

        ' An Integer 5 is stored as the text 5, but the string x is stored with its JSON quotes,
        ' so read it back with StringGet(Of T) rather than the plain StringGet.
        Dim str As String = JsonConvert.SerializeObject(value)

        Return _conn.StringSet(key, str, time)
    End Function

    Public Shared Function StringSetAsync(Of T)(key As String, value As T, Optional redisDBType As Integer = 0, Optional time As TimeSpan? = Nothing) As Task(Of Boolean)


        Dim _conn = GetDB(redisDBType)

        Dim str As String = JsonConvert.SerializeObject(value)
        Return _conn.StringSetAsync(key, str, time)
    End Function

    Public Shared Function IsExist(hashID As String, strKey As String, Optional redisDBType As Integer = 0) As Boolean


        Dim _conn = GetDB(redisDBType)

        Return _conn.HashExists(hashID, strKey)
    End Function

    Public Shared Function HashSet(hashID As String, strKey As String, strValue As String, Optional redisDBType As Integer = 0) As Boolean

        Dim _conn = GetDB(redisDBType)

        ' True when the field is new, False when an existing field was overwritten.
        Return _conn.HashSet(hashID, strKey, strValue)
    End Function

    Public Shared Function HashGet(hashID As String, strKey As String, Optional redisDBType As Integer = 0) As String
        Dim _conn = GetDB(redisDBType)
        Return _conn.HashGet(hashID, strKey)
    End Function

    ' 清空所有数据
    Public Shared Sub ClearAll(Optional redisDBType As Integer = 0)
        ' Only the first endpoint is flushed; FlushDatabase needs the AllowAdmin option that the
        ' connection string turns on.
        Dim endPoints = Conn.GetEndPoints(False)
        Dim server = Conn.GetServer(endPoints(0))
        server.FlushDatabase(redisDBType)
    End Sub

End Class
