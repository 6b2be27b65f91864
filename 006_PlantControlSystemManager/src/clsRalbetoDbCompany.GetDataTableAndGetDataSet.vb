' Reads rows of the SQL Server table Company into the typed table clsRalbetoDtCompany or the typed
' data set clsRalbetoDsCompany. The overloads cover all rows, an optional ORDER BY term, equality
' or LIKE criteria built from the names of caller-supplied SqlParameter objects, and a single
' CompanyID. Each method builds its own SELECT text, opens a new connection from
' Connection.RalbetoConnectionString, runs the command through a SqlDataAdapter with a 15-second
' timeout, and returns what Fill produced. No state is shared between calls, and the sorted
' variants pass the caller's order text through OrderByTerm before appending it. Any failure other
' than a thread abort leaves as ApplicationException with the original exception as
' InnerException.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCompany

#Region "Methods"

   ''' <summary>
   ''' Retrieves all data from table "Company".
   ''' This method does not take any arguments.
   ''' It will pull the connection string from Connection.RalbetoConnectionString.
   ''' </summary>
   Friend Shared Function GetDataTable() As clsRalbetoDbCompany.clsRalbetoDtCompany

      ' The function either returns a filled table or throws. The function name is assigned only
      ' after Fill completes, and every failure path leaves through a Throw in the handlers below,
      ' so a normal return never yields Nothing.
      Try

         ' The column list is written out again in every method of this file, so adding, renaming
         ' or removing a Company column means editing each query. A column the typed table defines
         ' but the query leaves out stays DBNull, or at the typed column's default, in the
         ' returned rows.
         Dim strSelectCmd As String =
                 "SELECT [CompanyID], " &
                 "[SuburbID], " &
                 "[CompanyName], " &
                 "[CompanyAddress], " &
                 "[StateID], " &
                 "[CompanyPricingLevel], " &
                 "[CompanyInactive], " &
                 "[CompanyWebsite], " &
                 "[CompanyTruckRunNo], " &
                 "[CompanyDeliveryPriority], " &
                 "[CompanyTerminalNo], " &
                 "[CompanyTypeID], " &
                 "[CompanyCode], " &
                 "[CompanyPostalAddress], " &
                 "[CompanyStatus], " &
                 "[CompanyEditDate], " &
                 "[CompanyRebate], " &
                 "[GroupID], " &
                 "[CompanyCreditDays], " &
                 "[CompanyRequiresOrderNo], " &
                 "[CompanyEmailAddress], " &
                 "[CompanyFax], " &
                 "[CompanyTel], " &
                 "[CompanyCustomText3], " &
                 "[CompanyCustomText2], " &
                 "[CompanyCustomText1], " &
                 "[CompanyCustomText5], " &
                 "[CompanyCustomText4], " &
                 "[CompanyStandingOrderNoDate], " &
                 "[CompanyStandingOrderNo], " &
                 "[CompanyNote], " &
                 "[CompanyIsSynch], " &
                 "[CompanyIsEnableCarton], " &
                 "[HQID], " &
                 "[CompanyReferenceCode], " &
                 "[HooksOnLoan], " &
                 "[CompanyDiscount], " &
                 "[CompanyOrderNote], " &
                 "[CompanySalesNote], " &
                 "[CompanyEntity], " &
                 "[CompanyPostcode], " &
                 "[CompanyContact], " &
                 "[CountryID], " &
                 "[ExcludeExport], " &
                 "[CompanyNotifyBackOrder], " &
                 "[CompanyReqCtnPacking], " &
                 "[SiteID], " &
                 "[CompanyModified], " &
                 "[CompanyEmailOnExport], " &
                 "[CompanyMargin], " &
                 "[CompanyExoAccNo], " &
                 "[CompanyConsumerKey], " &
                 "[CompanyConsumerSecret], " &
                 "[CompanyABN] " &
                 "FROM [Company]"

         ' Each call gets its own connection. The nested Using blocks dispose the adapter, command
         ' and connection in reverse order even when Fill throws, so a failed query does not leave
         ' a connection open.
         Using cnnDatabase As New SqlConnection(Connection.RalbetoConnectionString)

            ' The connection is opened before Fill, so the adapter finds it already open and
            ' leaves it open, instead of opening and closing it itself. It is then closed at the
            ' end of this block.
            cnnDatabase.Open()

            ' This query takes no parameters; the column list and the table name are fixed text.
            Using cmdSelect As New SqlCommand(strSelectCmd, cnnDatabase)
               ' CommandTimeout is in seconds. A query running longer than 15 seconds raises
               ' SqlException, which the Catch below wraps in ApplicationException.
               cmdSelect.CommandTimeout = 15

               ' The adapter runs cmdSelect as its SelectCommand. Only Fill is used, so no insert,
               ' update or delete commands are configured.
               Using adpSelect As New SqlDataAdapter(cmdSelect)

                  ' A new typed table per call means the result holds only this query's rows, and
                  ' callers may change it freely without affecting later calls.
                  Dim dtData As New clsRalbetoDtCompany()
                  ' Fill matches result columns to the columns of clsRalbetoDtCompany by name. A
                  ' column the table lacks is added to it under the adapter's default
                  ' MissingSchemaAction, so a renamed column changes the returned schema rather
                  ' than raising an error.
                  adpSelect.Fill(dtData)

                  ' Assigning to the function name sets the return value without leaving the
                  ' function. The End Using lines and Close below still run before the caller
                  ' receives the table.
                  GetDataTable = dtData

               End Using

            End Using

            ' This line is reached only on success. When an exception is thrown earlier, disposal
            ' at the end of the Using block closes the connection instead.
            cnnDatabase.Close()

         End Using

      Catch ex As Threading.ThreadAbortException
         ' ThreadAbortException is rethrown unchanged ahead of the general handler, so an aborted
         ' thread is not reported as a data error. The runtime re-raises that exception at the end
         ' of any Catch anyway.
         Throw
      Catch ex As Exception
         ' Everything else is wrapped here, including SqlException, timeouts and connection
         ' failures. The original is kept as InnerException, so the server's error number and
         ' details stay reachable, and its message is also copied into the new message.
         Throw New ApplicationException("clsRalbetoDbCompany.GetDataTable: Error retrieving data from table ""Company"": " & ex.Message, ex)
      End Try

   End Function

   ''' <summary>
   ''' Retrieves all data from table "Company", but will sort the results.
   ''' </summary>
   ''' <param name="strOrderBy">Specify the column(s) and direction to sort the retrieved data.</param>
   ''' <example>clsRalbetoDbCompany.GetDataTableSort("CompanyName DESC")</example>
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDbCompany.clsRalbetoDtCompany

      ' The query matches the parameterless GetDataTable except for the ORDER BY clause added at
      ' the end. The base text here ends with "FROM [Company] " and its trailing space, so "ORDER
      ' BY " follows without a leading space.
      Try

         ' strOrderBy is placed after ORDER BY as given and must name Company columns, for
         ' example "CompanyName DESC". An empty value leaves the rows unsorted.
         Dim strSelectCmd As String =
                 "SELECT [CompanyID], " &
                 "[SuburbID], " &
                 "[CompanyName], " &
                 "[CompanyAddress], " &
                 "[StateID], " &
                 "[CompanyPricingLevel], " &
                 "[CompanyInactive], " &
                 "[CompanyWebsite], " &
                 "[CompanyTruckRunNo], " &
                 "[CompanyDeliveryPriority], " &
                 "[CompanyTerminalNo], " &
                 "[CompanyTypeID], " &
                 "[CompanyCode], " &
                 "[CompanyPostalAddress], " &
                 "[CompanyStatus], " &
                 "[CompanyEditDate], " &
                 "[CompanyRebate], " &
                 "[GroupID], " &
                 "[CompanyCreditDays], " &
                 "[CompanyRequiresOrderNo], " &
                 "[CompanyEmailAddress], " &
                 "[CompanyFax], " &
                 "[CompanyTel], " &
                 "[CompanyCustomText3], " &
                 "[CompanyCustomText2], " &
                 "[CompanyCustomText1], " &
                 "[CompanyCustomText5], " &
                 "[CompanyCustomText4], " &
                 "[CompanyStandingOrderNoDate], " &
                 "[CompanyStandingOrderNo], " &
                 "[CompanyNote], " &
                 "[CompanyIsSynch], " &
                 "[CompanyIsEnableCarton], " &
                 "[HQID], " &
                 "[CompanyReferenceCode], " &
                 "[HooksOnLoan], " &
                 "[CompanyDiscount], " &
                 "[CompanyOrderNote], " &
                 "[CompanySalesNote], " &
                 "[CompanyEntity], " &
                 "[CompanyPostcode], " &
                 "[CompanyContact], " &
                 "[CountryID], " &
                 "[ExcludeExport], " &
                 "[CompanyNotifyBackOrder], " &
                 "[CompanyReqCtnPacking], " &
                 "[SiteID], " &
                 "[CompanyModified], " &
                 "[CompanyEmailOnExport], " &
                 "[CompanyMargin], " &
                 "[CompanyExoAccNo], " &
                 "[CompanyConsumerKey], " &
                 "[CompanyConsumerSecret], " &
                 "[CompanyABN] " &
                 "FROM [Company] " &
                 "ORDER BY " & OrderByTerm(strOrderBy)

         Using cnnDatabase As New SqlConnection(Connection.RalbetoConnectionString)

            cnnDatabase.Open()

            Using cmdSelect As New SqlCommand(strSelectCmd, cnnDatabase)
               cmdSelect.CommandTimeout = 15

               Using adpSelect As New SqlDataAdapter(cmdSelect)

                  Dim dtData As New clsRalbetoDtCompany()
                  ' Fill adds rows to the new table in the order the server returns them, so the
                  ' row index order of the result follows the ORDER BY term.
                  adpSelect.Fill(dtData)

                  GetDataTableSort = dtData

               End Using

            End Using

            ' This runs only on success; on failure the connection is closed by disposal at the
            ' end of the Using block.
            cnnDatabase.Close()

         End Using

      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsRalbetoDbCompany.GetDataTable: Error retrieving data from table ""Company"": " & ex.Message, ex)
      End Try

   End Function

   ''' <summary>
   ''' Retrieves data from table "Company".
   ''' You may specify field criteria through the "aspParams" parameter. Pass no parameters for no field criteria.
   ''' It will pull the connection string from Connection.RalbetoConnectionString.
   ''' </summary>
   ''' <param name="aspParams">Specify the field criteria as System.Data.SqlClient.SqlParameter's. (Pass none for no field criteria.)</param>
   ''' <example><code>
   ''' Dim dtCompany As clsRalbetoDbCompany.clsRalbetoDtCompany
   ''' dtCompany = clsRalbetoDbCompany.GetDataTable(New SqlClient.SqlParameter("@CompanyName", "Example Ltd"), New SqlClient.SqlParameter("@StateID", 2))
   ''' </code></example>
   Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbCompany.clsRalbetoDtCompany

      ' The WHERE clause is built from the names of the supplied parameters, and the query runs
      ' with those same parameters bound. Only names enter the SQL text; values are sent
      ' separately as parameter values.
      Try

         ' This list collects one comparison per parameter. The entries are joined with AND below,
         ' so each added parameter narrows the result further.
         Dim asFieldCriteria As New List(Of String)

         ' The base text ends at "FROM [Company]" with no trailing space. That is why the WHERE
         ' piece appended later starts with a space.
         Dim strSelectCmd As String =
                 "SELECT [CompanyID], " &
                 "[SuburbID], " &
                 "[CompanyName], " &
                 "[CompanyAddress], " &
                 "[StateID], " &
                 "[CompanyPricingLevel], " &
                 "[CompanyInactive], " &
                 "[CompanyWebsite], " &
                 "[CompanyTruckRunNo], " &
                 "[CompanyDeliveryPriority], " &
                 "[CompanyTerminalNo], " &
                 "[CompanyTypeID], " &
                 "[CompanyCode], " &
                 "[CompanyPostalAddress], " &
                 "[CompanyStatus], " &
                 "[CompanyEditDate], " &
                 "[CompanyRebate], " &
                 "[GroupID], " &
                 "[CompanyCreditDays], " &
                 "[CompanyRequiresOrderNo], " &
                 "[CompanyEmailAddress], " &
                 "[CompanyFax], " &
                 "[CompanyTel], " &
                 "[CompanyCustomText3], " &
                 "[CompanyCustomText2], " &
                 "[CompanyCustomText1], " &
                 "[CompanyCustomText5], " &
                 "[CompanyCustomText4], " &
                 "[CompanyStandingOrderNoDate], " &
                 "[CompanyStandingOrderNo], " &
                 "[CompanyNote], " &
                 "[CompanyIsSynch], " &
                 "[CompanyIsEnableCarton], " &
                 "[HQID], " &
                 "[CompanyReferenceCode], " &
                 "[HooksOnLoan], " &
                 "[CompanyDiscount], " &
                 "[CompanyOrderNote], " &
                 "[CompanySalesNote], " &
                 "[CompanyEntity], " &
                 "[CompanyPostcode], " &
                 "[CompanyContact], " &
                 "[CountryID], " &
                 "[ExcludeExport], " &
                 "[CompanyNotifyBackOrder], " &
                 "[CompanyReqCtnPacking], " &
                 "[SiteID], " &
                 "[CompanyModified], " &
                 "[CompanyEmailOnExport], " &
                 "[CompanyMargin], " &
                 "[CompanyExoAccNo], " &
                 "[CompanyConsumerKey], " &
                 "[CompanyConsumerSecret], " &
                 "[CompanyABN] " &
                 "FROM [Company]"

         ' Called with no arguments, aspParams is an empty array, the loop does nothing and every
         ' row is returned. Passing Nothing for the whole array makes For Each throw, which
         ' reaches the caller as ApplicationException.
         For Each spCurrent As SqlClient.SqlParameter In aspParams

            ' The name must begin with '@' because it serves twice: as the SQL placeholder, and,
            ' with '@' removed, as the column name.
            If Not spCurrent.ParameterName.StartsWith("@") Then
               ' This throw sits inside the Try, so the caller receives it wrapped again by the
               ' Catch below, with this message in both the outer text and InnerException. Nothing
               ' has been sent to the server at this point.
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
            End If

            ' Trim removes '@' from both ends of the name to get the column, so "@StateID" becomes
            ' "[StateID] = @StateID". A DBNull value gives "= NULL", which matches no rows under
            ' SQL Server's default ANSI_NULLS setting.
            asFieldCriteria.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)

         Next

         ' With an empty list no WHERE is added, and the query returns all rows.
         If asFieldCriteria.Count > 0 Then
            ' With "@CompanyName" and "@StateID", the appended text is " WHERE [CompanyName] =
            ' @CompanyName AND [StateID] = @StateID". The criteria appear in the order the
            ' parameters were passed.
            strSelectCmd &= " WHERE " & Join(asFieldCriteria.ToArray, " AND ")
         End If

         ' The connection is opened only after the whole command text is built, so a bad parameter
         ' name fails before any database work begins.
         Using cnnDatabase As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

            cnnDatabase.Open()

            Using cmdSelect As New SqlClient.SqlCommand(strSelectCmd, cnnDatabase)
               cmdSelect.CommandTimeout = 15
               ' AddRange attaches the caller's own SqlParameter objects to this command. A
               ' SqlParameter already contained by another command's collection can be refused
               ' with ArgumentException, so each call should be given fresh parameter instances.
               cmdSelect.Parameters.AddRange(aspParams)

               Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)

                  Dim dtData As New clsRalbetoDtCompany()
                  ' Only rows matching every criterion are added. When nothing matches, the
                  ' returned table is empty, not Nothing.
                  adpSelect.Fill(dtData)

                  GetDataTable = dtData

               End Using

            End Using

            cnnDatabase.Close()

         End Using

      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsRalbetoDbCompany.GetDataTable: Error retrieving data from table ""Company"": " & ex.Message, ex)
      End Try

   End Function

   ''' <summary>
   ''' Retrieves data from table "Company", but will sort the results.
   ''' You may specify field criteria through the "aspParams" parameter. Pass no parameters for no field criteria.
   ''' It will pull the connection string from Connection.RalbetoConnectionString.
   ''' </summary>
   ''' <param name="strOrderBy">Specify the column(s) and direction to sort the retrieved data.</param>
   ''' <param name="aspParams">Specify the field criteria as System.Data.SqlClient.SqlParameter's. (Pass none for no field criteria.)</param>
   ''' <example>
   ''' dtCompany = clsRalbetoDbCompany.GetDataTableSort("CompanyName ASC", New SqlClient.SqlParameter("@StateID", 2))
   ''' </example>
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbCompany.clsRalbetoDtCompany

      ' The criteria handling of the ParamArray GetDataTable is combined here with the ORDER BY
      ' handling of GetDataTableSort. Because strOrderBy comes first, the criteria must follow it
      ' as separate SqlParameter arguments.
      Try

         Dim asFieldCriteria As New List(Of String)

         Dim strSelectCmd As String =
                 "SELECT [CompanyID], " &
                 "[SuburbID], " &
                 "[CompanyName], " &
                 "[CompanyAddress], " &
                 "[StateID], " &
                 "[CompanyPricingLevel], " &
                 "[CompanyInactive], " &
                 "[CompanyWebsite], " &
                 "[CompanyTruckRunNo], " &
                 "[CompanyDeliveryPriority], " &
                 "[CompanyTerminalNo], " &
                 "[CompanyTypeID], " &
                 "[CompanyCode], " &
                 "[CompanyPostalAddress], " &
                 "[CompanyStatus], " &
                 "[CompanyEditDate], " &
                 "[CompanyRebate], " &
                 "[GroupID], " &
                 "[CompanyCreditDays], " &
                 "[CompanyRequiresOrderNo], " &
                 "[CompanyEmailAddress], " &
                 "[CompanyFax], " &
                 "[CompanyTel], " &
                 "[CompanyCustomText3], " &
                 "[CompanyCustomText2], " &
                 "[CompanyCustomText1], " &
                 "[CompanyCustomText5], " &
                 "[CompanyCustomText4], " &
                 "[CompanyStandingOrderNoDate], " &
                 "[CompanyStandingOrderNo], " &
                 "[CompanyNote], " &
                 "[CompanyIsSynch], " &
                 "[CompanyIsEnableCarton], " &
                 "[HQID], " &
                 "[CompanyReferenceCode], " &
                 "[HooksOnLoan], " &
                 "[CompanyDiscount], " &
                 "[CompanyOrderNote], " &
                 "[CompanySalesNote], " &
                 "[CompanyEntity], " &
                 "[CompanyPostcode], " &
                 "[CompanyContact], " &
                 "[CountryID], " &
                 "[ExcludeExport], " &
                 "[CompanyNotifyBackOrder], " &
                 "[CompanyReqCtnPacking], " &
                 "[SiteID], " &
                 "[CompanyModified], " &
                 "[CompanyEmailOnExport], " &
                 "[CompanyMargin], " &
                 "[CompanyExoAccNo], " &
                 "[CompanyConsumerKey], " &
                 "[CompanyConsumerSecret], " &
                 "[CompanyABN] " &
                 "FROM [Company]"

         ' Validation and clause building repeat the unsorted overload; the two loops must stay
         ' alike for both overloads to filter the same way.
         For Each spCurrent As SqlClient.SqlParameter In aspParams

            If Not spCurrent.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
            End If

            asFieldCriteria.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)

         Next

         If asFieldCriteria.Count > 0 Then
            strSelectCmd &= " WHERE " & Join(asFieldCriteria.ToArray, " AND ")
         End If

         ' ORDER BY must follow WHERE in SQL, so it is appended only after the criteria. With no
         ' parameters it follows "FROM [Company]" directly. With "@StateID", the text ends " WHERE
         ' [StateID] = @StateID ORDER BY " followed by the result of OrderByTerm.
         strSelectCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

         Using cnnDatabase As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

            cnnDatabase.Open()

            Using cmdSelect As New SqlClient.SqlCommand(strSelectCmd, cnnDatabase)
               cmdSelect.CommandTimeout = 15
               ' The same caller-owned parameter objects named in the WHERE text are bound here;
               ' every placeholder in the text has its parameter because both come from the same
               ' array.
               cmdSelect.Parameters.AddRange(aspParams)

               Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)

                  Dim dtData As New clsRalbetoDtCompany()
                  ' Rows arrive filtered by the criteria and in the server's order, which follows
                  ' the ORDER BY term.
                  adpSelect.Fill(dtData)

                  GetDataTableSort = dtData

               End Using

            End Using

            cnnDatabase.Close()

         End Using

      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsRalbetoDbCompany.GetDataTable: Error retrieving data from table ""Company"": " & ex.Message, ex)
      End Try

   End Function

   ''' <summary>
   ''' Retrieves data from table "Company".
   ''' You may provide comparison data through the "aspParams" parameter. Pass no parameters for no field criteria. String values are compared with the SQL "LIKE" operator.
   ''' It will pull the connection string from Connection.RalbetoConnectionString.
   ''' </summary>
   ''' <param name="aspParams">Specify the field criteria as System.Data.SqlClient.SqlParameter's. (Pass none for no field criteria.)</param>
   ''' <example><code>
   ''' grdData.DataSource = clsRalbetoDbCompany.GetDataTableLike(New SqlClient.SqlParameter("@CompanyName", "%an%"))
   ''' </code></example>
   Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbCompany.clsRalbetoDtCompany

      ' This works like the ParamArray GetDataTable, except that a parameter whose Value is a
      ' String is matched with LIKE. The caller supplies any % or _ wildcards inside the value
      ' itself.
      Try

         Dim asFieldCriteria As New List(Of String)

         Dim strSelectCmd As String =
                 "SELECT [CompanyID], " &
                 "[SuburbID], " &
                 "[CompanyName], " &
                 "[CompanyAddress], " &
                 "[StateID], " &
                 "[CompanyPricingLevel], " &
                 "[CompanyInactive], " &
                 "[CompanyWebsite], " &
                 "[CompanyTruckRunNo], " &
                 "[CompanyDeliveryPriority], " &
                 "[CompanyTerminalNo], " &
                 "[CompanyTypeID], " &
                 "[CompanyCode], " &
                 "[CompanyPostalAddress], " &
                 "[CompanyStatus], " &
                 "[CompanyEditDate], " &
                 "[CompanyRebate], " &
                 "[GroupID], " &
                 "[CompanyCreditDays], " &
                 "[CompanyRequiresOrderNo], " &
                 "[CompanyEmailAddress], " &
                 "[CompanyFax], " &
                 "[CompanyTel], " &
                 "[CompanyCustomText3], " &
                 "[CompanyCustomText2], " &
                 "[CompanyCustomText1], " &
                 "[CompanyCustomText5], " &
                 "[CompanyCustomText4], " &
                 "[CompanyStandingOrderNoDate], " &
                 "[CompanyStandingOrderNo], " &
                 "[CompanyNote], " &
                 "[CompanyIsSynch], " &
                 "[CompanyIsEnableCarton], " &
                 "[HQID], " &
                 "[CompanyReferenceCode], " &
                 "[HooksOnLoan], " &
                 "[CompanyDiscount], " &
                 "[CompanyOrderNote], " &
                 "[CompanySalesNote], " &
                 "[CompanyEntity], " &
                 "[CompanyPostcode], " &
                 "[CompanyContact], " &
                 "[CountryID], " &
                 "[ExcludeExport], " &
                 "[CompanyNotifyBackOrder], " &
                 "[CompanyReqCtnPacking], " &
                 "[SiteID], " &
                 "[CompanyModified], " &
                 "[CompanyEmailOnExport], " &
                 "[CompanyMargin], " &
                 "[CompanyExoAccNo], " &
                 "[CompanyConsumerKey], " &
                 "[CompanyConsumerSecret], " &
                 "[CompanyABN] " &
                 "FROM [Company]"

         ' Each parameter is validated and turned into one comparison. The first bad name stops
         ' the loop, and no query is sent.
         For Each spCurrent As SqlClient.SqlParameter In aspParams

            If Not spCurrent.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
            End If

            ' The test looks at the runtime type of Value, not at SqlDbType. A string value
            ' becomes LIKE even for a numeric column, while Integer, Date, DBNull or Nothing
            ' values use '='.
            If TypeOf spCurrent.Value Is String Then
               ' "@CompanyName" with "%an%" gives "[CompanyName] LIKE @CompanyName", which matches
               ' every name containing "an". A string without wildcards has to match the whole
               ' column value, much like equality.
               asFieldCriteria.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
            Else
               ' "@StateID" with 2 gives "[StateID] = @StateID".
               asFieldCriteria.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
            End If

         Next

         If asFieldCriteria.Count > 0 Then
            ' Mixed criteria combine with AND, as in " WHERE [CompanyName] LIKE @CompanyName AND
            ' [StateID] = @StateID".
            strSelectCmd &= " WHERE " & Join(asFieldCriteria.ToArray, " AND ")
         End If

         Using cnnDatabase As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

            cnnDatabase.Open()

            Using cmdSelect As New SqlClient.SqlCommand(strSelectCmd, cnnDatabase)
               cmdSelect.CommandTimeout = 15
               ' The LIKE pattern goes to the server as a parameter value, so its wildcards are
               ' interpreted by SQL Server, not by this code.
               cmdSelect.Parameters.AddRange(aspParams)

               Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)

                  Dim dtData As New clsRalbetoDtCompany()
                  adpSelect.Fill(dtData)

                  GetDataTableLike = dtData

               End Using

            End Using

            cnnDatabase.Close()

         End Using

      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsRalbetoDbCompany.GetDataTable: Error retrieving data from table ""Company"": " & ex.Message, ex)
      End Try

   End Function

   ''' <summary>
   ''' Retrieves data from table "Company", but will sort the results.
   ''' You may provide comparison data through the "aspParams" parameter. Pass no parameters for no field criteria. String values are compared with the SQL "LIKE" operator.
   ''' It will pull the connection string from Connection.RalbetoConnectionString.
   ''' </summary>
   ''' <param name="strOrderBy">Specify the column(s) and direction to sort the retrieved data.</param>
   ''' <param name="aspParams">Specify the field criteria as System.Data.SqlClient.SqlParameter's. (Pass none for no field criteria.)</param>
   ''' <example><code>
   ''' Dim dt As clsRalbetoDbCompany.clsRalbetoDtCompany = clsRalbetoDbCompany.GetDataTableLikeSort("CompanyName DESC", New SqlClient.SqlParameter("@CompanyName", "%an%"))
   ''' </code></example>
   Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbCompany.clsRalbetoDtCompany

      ' This overload adds the ORDER BY handling of the sorted variants to the LIKE criteria of
      ' GetDataTableLike.
      Try

         Dim asFieldCriteria As New List(Of String)

         Dim strSelectCmd As String =
                 "SELECT [CompanyID], " &
                 "[SuburbID], " &
                 "[CompanyName], " &
                 "[CompanyAddress], " &
                 "[StateID], " &
                 "[CompanyPricingLevel], " &
                 "[CompanyInactive], " &
                 "[CompanyWebsite], " &
                 "[CompanyTruckRunNo], " &
                 "[CompanyDeliveryPriority], " &
                 "[CompanyTerminalNo], " &
                 "[CompanyTypeID], " &
                 "[CompanyCode], " &
                 "[CompanyPostalAddress], " &
                 "[CompanyStatus], " &
                 "[CompanyEditDate], " &
                 "[CompanyRebate], " &
                 "[GroupID], " &
                 "[CompanyCreditDays], " &
                 "[CompanyRequiresOrderNo], " &
                 "[CompanyEmailAddress], " &
                 "[CompanyFax], " &
                 "[CompanyTel], " &
                 "[CompanyCustomText3], " &
                 "[CompanyCustomText2], " &
                 "[CompanyCustomText1], " &
                 "[CompanyCustomText5], " &
                 "[CompanyCustomText4], " &
                 "[CompanyStandingOrderNoDate], " &
                 "[CompanyStandingOrderNo], " &
                 "[CompanyNote], " &
                 "[CompanyIsSynch], " &
                 "[CompanyIsEnableCarton], " &
                 "[HQID], " &
                 "[CompanyReferenceCode], " &
                 "[HooksOnLoan], " &
                 "[CompanyDiscount], " &
                 "[CompanyOrderNote], " &
                 "[CompanySalesNote], " &
                 "[CompanyEntity], " &
                 "[CompanyPostcode], " &
                 "[CompanyContact], " &
                 "[CountryID], " &
                 "[ExcludeExport], " &
                 "[CompanyNotifyBackOrder], " &
                 "[CompanyReqCtnPacking], " &
                 "[SiteID], " &
                 "[CompanyModified], " &
                 "[CompanyEmailOnExport], " &
                 "[CompanyMargin], " &
                 "[CompanyExoAccNo], " &
                 "[CompanyConsumerKey], " &
                 "[CompanyConsumerSecret], " &
                 "[CompanyABN] " &
                 "FROM [Company]"

         For Each spCurrent As SqlClient.SqlParameter In aspParams

            If Not spCurrent.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
            End If

            ' The test must match GetDataTableLike, so that both overloads return the same rows
            ' for the same parameters.
            If TypeOf spCurrent.Value Is String Then
               asFieldCriteria.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
            Else
               asFieldCriteria.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
            End If

         Next

         If asFieldCriteria.Count > 0 Then
            strSelectCmd &= " WHERE " & Join(asFieldCriteria.ToArray, " AND ")
         End If

         ' The clause is appended after the WHERE clause. With "CompanyName DESC" and
         ' "@CompanyName" = "%an%", the text ends " WHERE [CompanyName] LIKE @CompanyName ORDER BY
         ' " followed by the result of OrderByTerm.
         strSelectCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

         Using cnnDatabase As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

            cnnDatabase.Open()

            Using cmdSelect As New SqlClient.SqlCommand(strSelectCmd, cnnDatabase)
               cmdSelect.CommandTimeout = 15
               cmdSelect.Parameters.AddRange(aspParams)

               Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)

                  Dim dtData As New clsRalbetoDtCompany()
                  ' Rows that pass every LIKE or equality test are added in the server's order;
                  ' when none match, the table is empty.
                  adpSelect.Fill(dtData)

                  GetDataTableLikeSort = dtData

               End Using

            End Using

            cnnDatabase.Close()

         End Using

      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsRalbetoDbCompany.GetDataTable: Error retrieving data from table ""Company"": " & ex.Message, ex)
      End Try

   End Function

   ''' <summary>
   ''' Retrieves one record from the table "Company", selected by the primary key.
   ''' It will pull the connection string from Connection.RalbetoConnectionString.
   ''' </summary>
   ''' <param name="intCompanyID">The value used to select data from the "CompanyID" column.</param>
   Friend Shared Function GetDataTable(ByVal intCompanyID As Integer) As clsRalbetoDbCompany.clsRalbetoDtCompany

      ' This overload is chosen over the ParamArray one whenever the argument is an Integer, since
      ' Integer does not convert to SqlParameter under Option Strict. A CompanyID that does not
      ' exist gives an empty table, not Nothing.
      Try

         ' The key is bound as @CompanyID rather than written into the SQL text. The WHERE clause
         ' is fixed, so no criteria list is needed.
         Dim strSelectCmd As String =
                 "SELECT [CompanyID], " &
                 "[SuburbID], " &
                 "[CompanyName], " &
                 "[CompanyAddress], " &
                 "[StateID], " &
                 "[CompanyPricingLevel], " &
                 "[CompanyInactive], " &
                 "[CompanyWebsite], " &
                 "[CompanyTruckRunNo], " &
                 "[CompanyDeliveryPriority], " &
                 "[CompanyTerminalNo], " &
                 "[CompanyTypeID], " &
                 "[CompanyCode], " &
                 "[CompanyPostalAddress], " &
                 "[CompanyStatus], " &
                 "[CompanyEditDate], " &
                 "[CompanyRebate], " &
                 "[GroupID], " &
                 "[CompanyCreditDays], " &
                 "[CompanyRequiresOrderNo], " &
                 "[CompanyEmailAddress], " &
                 "[CompanyFax], " &
                 "[CompanyTel], " &
                 "[CompanyCustomText3], " &
                 "[CompanyCustomText2], " &
                 "[CompanyCustomText1], " &
                 "[CompanyCustomText5], " &
                 "[CompanyCustomText4], " &
                 "[CompanyStandingOrderNoDate], " &
                 "[CompanyStandingOrderNo], " &
                 "[CompanyNote], " &
                 "[CompanyIsSynch], " &
                 "[CompanyIsEnableCarton], " &
                 "[HQID], " &
                 "[CompanyReferenceCode], " &
                 "[HooksOnLoan], " &
                 "[CompanyDiscount], " &
                 "[CompanyOrderNote], " &
                 "[CompanySalesNote], " &
                 "[CompanyEntity], " &
                 "[CompanyPostcode], " &
                 "[CompanyContact], " &
                 "[CountryID], " &
                 "[ExcludeExport], " &
                 "[CompanyNotifyBackOrder], " &
                 "[CompanyReqCtnPacking], " &
                 "[SiteID], " &
                 "[CompanyModified], " &
                 "[CompanyEmailOnExport], " &
                 "[CompanyMargin], " &
                 "[CompanyExoAccNo], " &
                 "[CompanyConsumerKey], " &
                 "[CompanyConsumerSecret], " &
                 "[CompanyABN] " &
                 "FROM [Company] " &
                 "WHERE [CompanyID] = @CompanyID"

         Using cnnDatabase As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

            cnnDatabase.Open()

            Using cmdSelect As New SqlClient.SqlCommand(strSelectCmd, cnnDatabase)
               cmdSelect.CommandTimeout = 15
               ' AddWithValue infers SqlDbType.Int from the Integer argument. The name must match
               ' the @CompanyID placeholder in the query text exactly, or the server reports a
               ' missing parameter.
               cmdSelect.Parameters.AddWithValue("@CompanyID", intCompanyID)

               Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)

                  Dim dtData As New clsRalbetoDtCompany()
                  ' If CompanyID is unique, as the summary's primary-key wording implies, the
                  ' table holds zero or one row.
                  adpSelect.Fill(dtData)

                  GetDataTable = dtData

               End Using

            End Using

            cnnDatabase.Close()

         End Using

      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsRalbetoDbCompany.GetDataTable: Error retrieving data from table ""Company"": " & ex.Message, ex)
      End Try

   End Function

   ''' <summary>
   ''' Retrieves one record from the table "Company", but will sort the results, selected by the primary key.
   ''' It will pull the connection string from Connection.RalbetoConnectionString.
   ''' </summary>
   ''' <param name="strOrderBy">Specify the column(s) and direction to sort the retrieved data.</param>
   ''' <param name="intCompanyID">The value used to select data from the "CompanyID" column.</param>
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intCompanyID As Integer) As clsRalbetoDbCompany.clsRalbetoDtCompany

      ' This is the same key lookup as GetDataTable(Integer). With a unique CompanyID at most one
      ' row comes back, so the ORDER BY term changes no ordering, but it is still sent and must be
      ' valid for the query to run.
      Try

         ' The WHERE literal ends with a space so that "ORDER BY " can follow it directly.
         Dim strSelectCmd As String =
                 "SELECT [CompanyID], " &
                 "[SuburbID], " &
                 "[CompanyName], " &
                 "[CompanyAddress], " &
                 "[StateID], " &
                 "[CompanyPricingLevel], " &
                 "[CompanyInactive], " &
                 "[CompanyWebsite], " &
                 "[CompanyTruckRunNo], " &
                 "[CompanyDeliveryPriority], " &
                 "[CompanyTerminalNo], " &
                 "[CompanyTypeID], " &
                 "[CompanyCode], " &
                 "[CompanyPostalAddress], " &
                 "[CompanyStatus], " &
                 "[CompanyEditDate], " &
                 "[CompanyRebate], " &
                 "[GroupID], " &
                 "[CompanyCreditDays], " &
                 "[CompanyRequiresOrderNo], " &
                 "[CompanyEmailAddress], " &
                 "[CompanyFax], " &
                 "[CompanyTel], " &
                 "[CompanyCustomText3], " &
                 "[CompanyCustomText2], " &
                 "[CompanyCustomText1], " &
                 "[CompanyCustomText5], " &
                 "[CompanyCustomText4], " &
                 "[CompanyStandingOrderNoDate], " &
                 "[CompanyStandingOrderNo], " &
                 "[CompanyNote], " &
                 "[CompanyIsSynch], " &
                 "[CompanyIsEnableCarton], " &
                 "[HQID], " &
                 "[CompanyReferenceCode], " &
                 "[HooksOnLoan], " &
                 "[CompanyDiscount], " &
                 "[CompanyOrderNote], " &
                 "[CompanySalesNote], " &
                 "[CompanyEntity], " &
                 "[CompanyPostcode], " &
                 "[CompanyContact], " &
                 "[CountryID], " &
                 "[ExcludeExport], " &
                 "[CompanyNotifyBackOrder], " &
                 "[CompanyReqCtnPacking], " &
                 "[SiteID], " &
                 "[CompanyModified], " &
                 "[CompanyEmailOnExport], " &
                 "[CompanyMargin], " &
                 "[CompanyExoAccNo], " &
                 "[CompanyConsumerKey], " &
                 "[CompanyConsumerSecret], " &
                 "[CompanyABN] " &
                 "FROM [Company] " &
                 "WHERE [CompanyID] = @CompanyID " &
                 "ORDER BY " & OrderByTerm(strOrderBy)

         Using cnnDatabase As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

            cnnDatabase.Open()

            Using cmdSelect As New SqlClient.SqlCommand(strSelectCmd, cnnDatabase)
               cmdSelect.CommandTimeout = 15
               ' The placeholder sits before ORDER BY in the text, but parameters bind by name, so
               ' its position there does not matter.
               cmdSelect.Parameters.AddWithValue("@CompanyID", intCompanyID)

               Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)

                  Dim dtData As New clsRalbetoDtCompany()
                  adpSelect.Fill(dtData)

                  GetDataTableSort = dtData

               End Using

            End Using

            cnnDatabase.Close()

         End Using

      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsRalbetoDbCompany.GetDataTable: Error retrieving data from table ""Company"": " & ex.Message, ex)
      End Try

   End Function

   ''' <summary>
   ''' Retrieves all data from table "Company" and returns it in a strongly typed data set.
   ''' This method does not take any arguments.
   ''' It will pull the connection string from Connection.RalbetoConnectionString.
   ''' </summary>
   Friend Shared Function GetDataSet() As clsRalbetoDsCompany

      ' The query is the same as in the parameterless GetDataTable; only the returned container
      ' differs, a typed data set instead of a bare typed table.
      Try

         Dim strSelectCmd As String =
                 "SELECT [CompanyID], " &
                 "[SuburbID], " &
                 "[CompanyName], " &
                 "[CompanyAddress], " &
                 "[StateID], " &
                 "[CompanyPricingLevel], " &
                 "[CompanyInactive], " &
                 "[CompanyWebsite], " &
                 "[CompanyTruckRunNo], " &
                 "[CompanyDeliveryPriority], " &
                 "[CompanyTerminalNo], " &
                 "[CompanyTypeID], " &
                 "[CompanyCode], " &
                 "[CompanyPostalAddress], " &
                 "[CompanyStatus], " &
                 "[CompanyEditDate], " &
                 "[CompanyRebate], " &
                 "[GroupID], " &
                 "[CompanyCreditDays], " &
                 "[CompanyRequiresOrderNo], " &
                 "[CompanyEmailAddress], " &
                 "[CompanyFax], " &
                 "[CompanyTel], " &
                 "[CompanyCustomText3], " &
                 "[CompanyCustomText2], " &
                 "[CompanyCustomText1], " &
                 "[CompanyCustomText5], " &
                 "[CompanyCustomText4], " &
                 "[CompanyStandingOrderNoDate], " &
                 "[CompanyStandingOrderNo], " &
                 "[CompanyNote], " &
                 "[CompanyIsSynch], " &
                 "[CompanyIsEnableCarton], " &
                 "[HQID], " &
                 "[CompanyReferenceCode], " &
                 "[HooksOnLoan], " &
                 "[CompanyDiscount], " &
                 "[CompanyOrderNote], " &
                 "[CompanySalesNote], " &
                 "[CompanyEntity], " &
                 "[CompanyPostcode], " &
                 "[CompanyContact], " &
                 "[CountryID], " &
                 "[ExcludeExport], " &
                 "[CompanyNotifyBackOrder], " &
                 "[CompanyReqCtnPacking], " &
                 "[SiteID], " &
                 "[CompanyModified], " &
                 "[CompanyEmailOnExport], " &
                 "[CompanyMargin], " &
                 "[CompanyExoAccNo], " &
                 "[CompanyConsumerKey], " &
                 "[CompanyConsumerSecret], " &
                 "[CompanyABN] " &
                 "FROM [Company]"

         Using cnnDatabase As New SqlConnection(Connection.RalbetoConnectionString)

            cnnDatabase.Open()

            Using cmdSelect As New SqlCommand(strSelectCmd, cnnDatabase)
               cmdSelect.CommandTimeout = 15

               Using adpSelect As New SqlDataAdapter(cmdSelect)

                  ' A fresh data set per call means the result holds only this query's rows.
                  Dim dsData As New clsRalbetoDsCompany()

                  ' The second argument names the source table. With no TableMappings on the
                  ' adapter, rows go into the data set's table named "Company", and the adapter
                  ' creates that table if the data set has none by that name.
                  adpSelect.Fill(dsData, "Company")

                  GetDataSet = dsData

               End Using

            End Using

            ' This runs on success only; on failure the connection is closed by disposal at the
            ' end of the Using block.
            cnnDatabase.Close()

         End Using

      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         ' The wrapping matches the table-returning methods, with GetDataSet in the message prefix
         ' and the original exception kept as InnerException.
         Throw New ApplicationException("clsRalbetoDbCompany.GetDataSet: Error retrieving data from table ""Company"": " & ex.Message, ex)
      End Try

   End Function

   ''' <summary>
   ''' Retrieves all data from table "Company", but will sort the results, and returns it in a strongly typed data set.
   ''' </summary>
   ''' <param name="strOrderBy">Specify the column(s) and direction to sort the retrieved data.</param>
   ''' <example>clsRalbetoDbCompany.GetDataSetSort("CompanyName DESC")</example>
   Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsCompany

      ' This is the sorted form of GetDataSet. Its query text is the same as
      ' GetDataTableSort(String); only the returned container differs.
      Try

         ' strOrderBy is inserted as given after ORDER BY. An empty value leaves the rows
         ' unsorted; an invalid value makes the query fail with ApplicationException.
         Dim strSelectCmd As String =
                 "SELECT [CompanyID], " &
                 "[SuburbID], " &
                 "[CompanyName], " &
                 "[CompanyAddress], " &
                 "[StateID], " &
                 "[CompanyPricingLevel], " &
                 "[CompanyInactive], " &
                 "[CompanyWebsite], " &
                 "[CompanyTruckRunNo], " &
                 "[CompanyDeliveryPriority], " &
                 "[CompanyTerminalNo], " &
                 "[CompanyTypeID], " &
                 "[CompanyCode], " &
                 "[CompanyPostalAddress], " &
                 "[CompanyStatus], " &
                 "[CompanyEditDate], " &
                 "[CompanyRebate], " &
                 "[GroupID], " &
                 "[CompanyCreditDays], " &
                 "[CompanyRequiresOrderNo], " &
                 "[CompanyEmailAddress], " &
                 "[CompanyFax], " &
                 "[CompanyTel], " &
                 "[CompanyCustomText3], " &
                 "[CompanyCustomText2], " &
                 "[CompanyCustomText1], " &
                 "[CompanyCustomText5], " &
                 "[CompanyCustomText4], " &
                 "[CompanyStandingOrderNoDate], " &
                 "[CompanyStandingOrderNo], " &
                 "[CompanyNote], " &
                 "[CompanyIsSynch], " &
                 "[CompanyIsEnableCarton], " &
                 "[HQID], " &
                 "[CompanyReferenceCode], " &
                 "[HooksOnLoan], " &
                 "[CompanyDiscount], " &
                 "[CompanyOrderNote], " &
                 "[CompanySalesNote], " &
                 "[CompanyEntity], " &
                 "[CompanyPostcode], " &
                 "[CompanyContact], " &
                 "[CountryID], " &
                 "[ExcludeExport], " &
                 "[CompanyNotifyBackOrder], " &
                 "[CompanyReqCtnPacking], " &
                 "[SiteID], " &
                 "[CompanyModified], " &
                 "[CompanyEmailOnExport], " &
                 "[CompanyMargin], " &
                 "[CompanyExoAccNo], " &
                 "[CompanyConsumerKey], " &
                 "[CompanyConsumerSecret], " &
                 "[CompanyABN] " &
                 "FROM [Company] " &
                 "ORDER BY " & OrderByTerm(strOrderBy)

         ' Connection handling matches every other method here: the connection is opened
         ' explicitly, closed by Close on success and by disposal on failure.
         Using cnnDatabase As New SqlConnection(Connection.RalbetoConnectionString)

            cnnDatabase.Open()

            Using cmdSelect As New SqlCommand(strSelectCmd, cnnDatabase)
               cmdSelect.CommandTimeout = 15

               Using adpSelect As New SqlDataAdapter(cmdSelect)

                  Dim dsData As New clsRalbetoDsCompany()

                  ' The table name must match the typed table in clsRalbetoDsCompany for the sorted
                  ' rows to land in it.
                  adpSelect.Fill(dsData, "Company")

                  ' The data set's Company table holds the rows in the order the server returned
                  ' them, which follows the ORDER BY term.
                  GetDataSetSort = dsData

               End Using

            End Using

            cnnDatabase.Close()

         End Using

      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         ' Any failure, including an invalid order term rejected by the server, leaves here as
         ' ApplicationException with the server's exception as InnerException.
         Throw New ApplicationException("clsRalbetoDbCompany.GetDataSet: Error retrieving data from table ""Company"": " & ex.Message, ex)
      End Try

   End Function

#End Region

End Class
