' Loads a device specification table from an XML file into the o_device_specification table of the
' application's content panel data set, trying up to five times. Each attempt clears the table,
' loads the document from APPLICATION_XML_FILE_PATH joined with a decoded file name, and collects
' every element whose tag matches a decoded name. For each such element, its direct children are
' matched by decoded names to fields. Some fields are read as plain text, and the rest go through
' RijndaelSimple.Decrypt with the shared values passPhrase, saltValue, hashAlgorithm,
' passwordIterations, initVector and keySize, which are not declared in this method. One row is
' added per element; a completed pass leaves the loop, while an exception is logged and followed
' by a 500 ms pause before the next attempt.
Imports Microsoft.Win32
Imports System.Threading
Imports System.Runtime.CompilerServices
Imports System.Management
Imports System.Xml
Imports System.Xml.XPath
Imports System.Threading.WaitHandle
Partial Public Class frm_Main

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills o_device_specification and never raises the exceptions caught inside its loop. If all
    ''' five attempts fail, it simply returns, and the table holds whatever rows the fifth attempt
    ''' added before it threw. A failing attempt can be partway through, so callers cannot assume an
    ''' all-or-nothing result.
    ''' </summary>
    Sub read_device_specification_xml()


        ' The file name is decoded once, before the retry loop, so every attempt reads the same
        ' file. A failure in this call is not covered by the Try below and goes straight to the
        ' caller.
        Dim filename As String = Resources.StringDecoder.DecodeString(34266)

        ' FCount runs from 1 to 5 and appears in the log text as "n/5". If the attempt count
        ' changes, the "/5" literals in the messages must change with it.
        For FCount = 1 To 5

            ' ToUpper makes the comparison case-insensitive, so "debug" and "Debug" both enable
            ' these messages. This check sits outside the Try, so LOG_LEVEL must not be Nothing
            ' when the method runs.
            If LOG_LEVEL.ToUpper = "DEBUG" Then
                log("", "Reading Application XML Device Specification Table, Attempt... " & FCount & "/5")
            End If

            ' The Try covers clearing the table, loading and parsing the file, every decryption
            ' and every Rows.Add. An exception from any of these ends the current attempt and
            ' sends control to the retry path.
            Try

                ' The table is cleared at the start of each attempt, so rows added by a failed
                ' attempt are gone when the next one starts.
                Resources.AppHost.ContentPanel.DeviceDataSet.o_device_specification.Rows.Clear()
                ' A fresh XmlDocument is built on each attempt, so nothing parsed in a failed
                ' attempt carries into the next one.
                Dim doc As XmlDocument = New XmlDocument()
                ' The directory and file name are joined with a literal backslash. A missing file,
                ' a locked file or malformed XML throws here and counts as one failed attempt.
                doc.Load(APPLICATION_XML_FILE_PATH & "\" & filename)
                ' GetElementsByTagName matches at any depth and returns elements in document
                ' order. Matching elements nested anywhere in the file become rows, and the rows
                ' keep the order in which the elements appear.
                Dim XMLlist As XmlNodeList = doc.GetElementsByTagName(Resources.StringDecoder.DecodeString(33538))

                Dim node As XmlNode

                For Each node In XMLlist

                    If node.NodeType <> XmlNodeType.XmlDeclaration Then

                        ' Each field starts as an empty string, so a child element that is absent
                        ' leaves its column as "" rather than Nothing. Because the fields are
                        ' declared inside the element loop, no value carries over from one element
                        ' to the next.
                        Dim v_device_specification_timestamp As String = ""
                        Dim v_device_specification_brand As String = ""
                        Dim v_device_specification_device_model As String = ""
                        Dim v_device_specification_os_version As String = ""
                        Dim v_device_specification_language As String = ""
                        Dim v_device_specification_boot_loader As String = ""
                        Dim v_device_specification_serial As String = ""
                        Dim v_device_specification_secure As String = ""
                        Dim v_device_specification_device_id As String = ""
                        Dim v_device_specification_debuggable As String = ""
                        Dim v_device_specification_stackoverflow_serial As String = ""
                        Dim v_device_specification_stackoverflow_model As String = ""
                        Dim v_device_specification_stackoverflow_os_version As String = ""
                        Dim v_device_specification_stackoverflow_permissions As String = ""
                        Dim v_device_specification_stackoverflow_desired_point As String = ""
                        Dim v_device_specification_stackoverflow_coordinates As String = ""
                        Dim v_device_specification_stackoverflow_current_application_name As String = ""
                        Dim v_device_specification_stackoverflow_current_application_activity As String = ""
                        Dim v_device_specification_stackoverflow_project_variant As String = ""
                        Dim v_device_specification_stackoverflow_branch_name As String = ""
                        Dim v_device_specification_stackoverflow_version_name As String = ""
                        Dim v_device_specification_stackoverflow_version_code As String = ""
                        Dim v_device_specification_stackoverflow_instrumentation_app_version_name As String = ""
                        Dim v_device_specification_stackoverflow_instrumentation_app_version_code As String = ""
                        Dim v_device_specification_stackoverflow_instrumentation_app_application_name As String = ""
                        Dim v_device_specification_stackoverflow_instrumentation_app_instrumentation_version_name As String = ""
                        Dim v_device_specification_stackoverflow_instrumentation_app_instrumentation_version_code As String = ""
                        Dim v_device_specification_stackoverflow_test_application_apk_path As String = ""
                        Dim v_device_specification_stackoverflow_test_application_split_apk_path As String = ""
                        Dim v_device_specification_stackoverflow_test_application_application_name As String = ""
                        Dim v_device_specification_stackoverflow_test_application_version_name As String = ""
                        Dim v_device_specification_stackoverflow_test_application_version_code As String = ""
                        Dim v_device_specification_stackoverflow_test_application_instrumentation_version_name As String = ""
                        Dim v_device_specification_stackoverflow_incident_counter As String = ""
                        Dim v_device_specification_stackoverflow_incident As String = ""

                        ' Only the direct children of the element are examined, and each child is
                        ' tested against every name in turn. Child order therefore does not
                        ' matter. If the same child name appears twice, the later value overwrites
                        ' the earlier one, and children that match no name are ignored.
                        For childCount = 0 To node.ChildNodes.Count - 1

                            ' InnerText joins all text inside the child, including text in any
                            ' nested elements. The timestamp, brand, model and OS version are
                            ' stored exactly as read.
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(34398) Then v_device_specification_timestamp = node.ChildNodes.Item(childCount).InnerText
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(343) Then v_device_specification_brand = node.ChildNodes.Item(childCount).InnerText
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(34423) Then v_device_specification_device_model = node.ChildNodes.Item(childCount).InnerText
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(34440) Then v_device_specification_os_version = node.ChildNodes.Item(childCount).InnerText
                            ' From here on, an encrypted field's InnerText is passed to Decrypt
                            ' with the same six shared settings. If the text does not decrypt
                            ' under those settings, the exception aborts the whole attempt, not
                            ' just that field. For example, if the third element holds a bad
                            ' value, the rows for the first two elements are added, the failure is
                            ' logged, and after 500 ms the next attempt clears the table and
                            ' starts again. The same file then fails the same way on all five
                            ' attempts.
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(34473) Then v_device_specification_language = RijndaelSimple.Decrypt(node.ChildNodes.Item(childCount).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(34500) Then v_device_specification_boot_loader = RijndaelSimple.Decrypt(node.ChildNodes.Item(childCount).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(34527) Then v_device_specification_serial = RijndaelSimple.Decrypt(node.ChildNodes.Item(childCount).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(34552) Then v_device_specification_secure = RijndaelSimple.Decrypt(node.ChildNodes.Item(childCount).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(34583) Then v_device_specification_device_id = RijndaelSimple.Decrypt(node.ChildNodes.Item(childCount).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(34612) Then v_device_specification_debuggable = RijndaelSimple.Decrypt(node.ChildNodes.Item(childCount).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(34643) Then v_device_specification_stackoverflow_serial = RijndaelSimple.Decrypt(node.ChildNodes.Item(childCount).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(34672) Then v_device_specification_stackoverflow_model = RijndaelSimple.Decrypt(node.ChildNodes.Item(childCount).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(34705) Then v_device_specification_stackoverflow_os_version = RijndaelSimple.Decrypt(node.ChildNodes.Item(childCount).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(34736) Then v_device_specification_stackoverflow_permissions = RijndaelSimple.Decrypt(node.ChildNodes.Item(childCount).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            ' The desired point, the coordinates and the current application name
                            ' are kept as plain text, while their neighbouring fields are
                            ' decrypted. Whether each field is plain or decrypted must match how
                            ' the file was written, or reading that field will fail.
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(34781) Then v_device_specification_stackoverflow_desired_point = node.ChildNodes.Item(childCount).InnerText
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(34834) Then v_device_specification_stackoverflow_coordinates = node.ChildNodes.Item(childCount).InnerText
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(34891) Then v_device_specification_stackoverflow_current_application_name = node.ChildNodes.Item(childCount).InnerText
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(34916) Then v_device_specification_stackoverflow_current_application_activity = RijndaelSimple.Decrypt(node.ChildNodes.Item(childCount).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(34939) Then v_device_specification_stackoverflow_project_variant = RijndaelSimple.Decrypt(node.ChildNodes.Item(childCount).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(34964) Then v_device_specification_stackoverflow_branch_name = RijndaelSimple.Decrypt(node.ChildNodes.Item(childCount).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(34987) Then v_device_specification_stackoverflow_version_name = RijndaelSimple.Decrypt(node.ChildNodes.Item(childCount).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(35012) Then v_device_specification_stackoverflow_version_code = RijndaelSimple.Decrypt(node.ChildNodes.Item(childCount).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(35035) Then v_device_specification_stackoverflow_instrumentation_app_version_name = RijndaelSimple.Decrypt(node.ChildNodes.Item(childCount).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(35060) Then v_device_specification_stackoverflow_instrumentation_app_version_code = RijndaelSimple.Decrypt(node.ChildNodes.Item(childCount).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(35083) Then v_device_specification_stackoverflow_instrumentation_app_application_name = RijndaelSimple.Decrypt(node.ChildNodes.Item(childCount).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(35108) Then v_device_specification_stackoverflow_instrumentation_app_instrumentation_version_name = RijndaelSimple.Decrypt(node.ChildNodes.Item(childCount).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(35131) Then v_device_specification_stackoverflow_instrumentation_app_instrumentation_version_code = RijndaelSimple.Decrypt(node.ChildNodes.Item(childCount).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(35156) Then v_device_specification_stackoverflow_test_application_apk_path = RijndaelSimple.Decrypt(node.ChildNodes.Item(childCount).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(35179) Then v_device_specification_stackoverflow_test_application_split_apk_path = RijndaelSimple.Decrypt(node.ChildNodes.Item(childCount).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            ' This field is stored as plain text, unlike the other
                            ' test-application fields around it.
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(127) Then v_device_specification_stackoverflow_test_application_application_name = node.ChildNodes.Item(childCount).InnerText
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(35204) Then v_device_specification_stackoverflow_test_application_version_name = RijndaelSimple.Decrypt(node.ChildNodes.Item(childCount).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(35235) Then v_device_specification_stackoverflow_test_application_version_code = RijndaelSimple.Decrypt(node.ChildNodes.Item(childCount).InnerText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                            ' The last three matched fields are all kept as plain text without
                            ' decryption.
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(35272) Then v_device_specification_stackoverflow_test_application_instrumentation_version_name = node.ChildNodes.Item(childCount).InnerText
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(35297) Then v_device_specification_stackoverflow_incident_counter = node.ChildNodes.Item(childCount).InnerText
                            If node.ChildNodes.Item(childCount).Name = Resources.StringDecoder.DecodeString(35320) Then v_device_specification_stackoverflow_incident = node.ChildNodes.Item(childCount).InnerText

                        Next

                        ' The values are added by position, so their order must match the column
                        ' order of o_device_specification exactly. There are 37 values in all: the
                        ' 33 fields in declaration order, an empty string at position 34, then the
                        ' incident counter and the incident at 35 and 36, and a final empty string
                        ' at 37. If the table has fewer columns, Rows.Add throws an
                        ' ArgumentException, and that counts as a failed attempt. Every value is a
                        ' string, so typed columns must accept conversion from text.
                        Resources.AppHost.ContentPanel.DeviceDataSet.o_device_specification.Rows.Add(v_device_specification_timestamp, v_device_specification_brand, v_device_specification_device_model, v_device_specification_os_version, v_device_specification_language, v_device_specification_boot_loader, v_device_specification_serial, v_device_specification_secure, v_device_specification_device_id, v_device_specification_debuggable, v_device_specification_stackoverflow_serial, v_device_specification_stackoverflow_model, v_device_specification_stackoverflow_os_version, v_device_specification_stackoverflow_permissions, v_device_specification_stackoverflow_desired_point, v_device_specification_stackoverflow_coordinates, v_device_specification_stackoverflow_current_application_name, v_device_specification_stackoverflow_current_application_activity, v_device_specification_stackoverflow_project_variant, v_device_specification_stackoverflow_branch_name, v_device_specification_stackoverflow_version_name, v_device_specification_stackoverflow_version_code, v_device_specification_stackoverflow_instrumentation_app_version_name, v_device_specification_stackoverflow_instrumentation_app_version_code, v_device_specification_stackoverflow_instrumentation_app_application_name, v_device_specification_stackoverflow_instrumentation_app_instrumentation_version_name, v_device_specification_stackoverflow_instrumentation_app_instrumentation_version_code, v_device_specification_stackoverflow_test_application_apk_path, v_device_specification_stackoverflow_test_application_split_apk_path, v_device_specification_stackoverflow_test_application_application_name, v_device_specification_stackoverflow_test_application_version_name, v_device_specification_stackoverflow_test_application_version_code, v_device_specification_stackoverflow_test_application_instrumentation_version_name, "", v_device_specification_stackoverflow_incident_counter, v_device_specification_stackoverflow_incident, "")
                    End If

                Next

                ' Leaving the retry loop here keeps the filled table, because every later attempt
                ' would start by clearing it.
                Exit For

            Catch ex As Exception
                ' This message is written at every log level and includes the attempt number. The
                ' exception itself is not passed to log, so the cause of the failure is not
                ' recorded.
                log("", "Reading Application XML exception for SD Card Table, Attempt... " & FCount & "/5")
                ' The pause blocks the calling thread, and on the form's UI thread it freezes the
                ' window. The pause also follows the fifth failure, so five failed attempts add
                ' 2.5 seconds of sleep on top of the load and parse time.
                Thread.Sleep(500)

            End Try

            ' Control reaches this check only after an attempt whose exception was caught, because
            ' an attempt that completes leaves the loop at Exit For.
            If LOG_LEVEL.ToUpper = "DEBUG" Then
                log("", "Reading Application XML Device Specification Table, Attempt... " & FCount & "/5, COMPLETED")
            End If

        Next

    End Sub

End Class
