Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbPosPriceBreakQuantity

	''' <summary>
	''' Loads all records.
	''' </summary>
	''' <remarks>
	''' Result is placed in the "PosPriceBreakQuantity" table of the specified DataSet (creating it if required), tables in
	''' the DataSet with different names are ignored.
	''' </remarks>
	Friend Shared Sub Fill(dsDataSet as DataSet, ParamArray aspParams() as SqlParameter)

		Try
			
			Dim strSqlSelectCommand as String
			Dim aspParam as SqlParameter
			Dim colstrWhere as New List(Of string)

			strSqlSelectCommand = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"

			' Calling with no parameters gives an empty array, so the loop is skipped and no
			' filter is built.
			for each aspParam in aspParams
				' The '@' is required because the same name is used as the placeholder in the SQL
				' text and, once stripped, as the column name. This exception is thrown inside the
				' Try, so the caller receives it wrapped in the ApplicationException below.
				if not aspParam.ParameterName.StartsWith("@") then throw new ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				' The parameter name doubles as the column name. Trim strips every leading and
				' trailing '@', so "@PriceBreakID" becomes "[PriceBreakID] = @PriceBreakID". Each
				' name without its '@' must therefore be a column of PosPriceBreakQuantity.
				colstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			next

			' With no parameters there is no WHERE and every row is loaded. Two or more are
			' combined with AND, for example "WHERE [PriceBreakID] = @PriceBreakID AND [Active] =
			' @Active".
			if colstrWhere.Count > 0 then strSqlSelectCommand &= " WHERE " & Join(colstrWhere.ToArray, " AND ")
				
			' Each call opens and disposes its own connection, so no connection state carries
			' between calls. The connection string comes from modGlobals.Connection.
			using scConnection as New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open

				using scmdCommand as New SqlCommand(strSqlSelectCommand, scConnection)
					' The timeout is in seconds. A query that runs longer raises a SqlException,
					' which is reported through the wrapped exception below.
					scmdCommand.CommandTimeout = 30
					' The caller's parameter objects are attached to this command as they are.
					' SqlClient lets a parameter belong to only one parameter collection at a
					' time, so each call needs freshly created parameters.
					scmdCommand.Parameters.AddRange(aspParams)
					' Rows are only overwritten when the DataTable already has a primary key.
					' Without one, each call appends, so loading the same rows twice gives
					' duplicates.
					using sdaAdapter as New SqlDataAdapter(scmdCommand)

						' Retrieve the data from the database adding/overwriting rows as required.
						sdaAdapter.Fill(dsDataSet, "PosPriceBreakQuantity")

					end using
				end using

				' The using block also closes the connection on exit. If an exception is thrown,
				' only the dispose runs.
				scConnection.Close
			end using

		catch exAny as ThreadAbortException
			' A thread abort is rethrown as is, so it keeps its type instead of being wrapped as
			' an ApplicationException like every other failure.
			throw

		catch exAny as Exception
			' Every other failure reaches the caller as an ApplicationException with the original
			' as InnerException. This includes a bad parameter name, a timeout, a SQL error and a
			' Nothing parameter array.
			throw new ApplicationException("clsDbPosPriceBreakQuantity.Fill: Error retrieving data from table ""PosPriceBreakQuantity"": " & exAny.Message, exAny)

		end try

	end sub
	''' <summary>
	''' Loads all records.
	''' </summary>
	''' <remarks>
	''' Result is placed in the "PosPriceBreakQuantity" table of the specified DataSet (creating it if required), tables in
	''' the DataSet with different names are ignored.
	''' </remarks>
	Friend Shared Sub FillSort(dsDataSet as DataSet, strOrderBy as String, ParamArray aspParams() as SqlParameter)

		Try
			
			Dim strSqlSelectCommand as String
			Dim aspParam as SqlParameter
			Dim colstrWhere as New List(Of string)

			strSqlSelectCommand = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"

			for each aspParam in aspParams
				if not aspParam.ParameterName.StartsWith("@") then throw new ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				colstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			next

			if colstrWhere.Count > 0 then strSqlSelectCommand &= " WHERE " & Join(colstrWhere.ToArray, " AND ")
				
			' ORDER BY has to follow the WHERE clause, so it is appended last. strOrderBy is
			' inserted as text, so it must be a valid ORDER BY list such as "[BreakQuantity]
			' DESC".
			strSqlSelectCommand &= " ORDER BY " & OrderByTerm(strOrderBy)
			using scConnection as New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open

				using scmdCommand as New SqlCommand(strSqlSelectCommand, scConnection)
					scmdCommand.CommandTimeout = 30
					' Each call needs new parameter objects, for the same reason as in Fill.
					scmdCommand.Parameters.AddRange(aspParams)
					using sdaAdapter as New SqlDataAdapter(scmdCommand)

						' Retrieve the data from the database adding/overwriting rows as required.
						sdaAdapter.Fill(dsDataSet, "PosPriceBreakQuantity")

					end using
				end using

				scConnection.Close
			end using

		catch exAny as ThreadAbortException
			throw

		catch exAny as Exception
			throw new ApplicationException("clsDbPosPriceBreakQuantity.Fill: Error retrieving data from table ""PosPriceBreakQuantity"": " & exAny.Message, exAny)

		end try

	end sub

	''' <summary>
	''' Loads some records.
	''' </summary>
	''' <remarks>
	''' Result is placed in the "PosPriceBreakQuantity" table of the specified DataSet (creating it if required), tables in
	''' the DataSet with different names are ignored.
	''' </remarks>
	Friend Shared Sub FillLike(dsDataSet as DataSet, ParamArray aspParams() as SqlParameter)

		Try
			
			Dim strSqlSelectCommand as String
			Dim aspParam as SqlParameter
			Dim colstrWhere as New List(Of string)

			strSqlSelectCommand = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"

			for each aspParam in aspParams
				if not aspParam.ParameterName.StartsWith("@") then throw new ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				' LIKE is chosen only when the value is a String. Any other value, including
				' Nothing or DBNull.Value, gets an equality test. No wildcards are added here, so
				' a string without '%' or '_' matches as exact text.
				if TypeOf aspParam.Value is String then
					colstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				else
					colstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				end if
			next

			if colstrWhere.Count > 0 then strSqlSelectCommand &= " WHERE " & Join(colstrWhere.ToArray, " AND ")
				
			using scConnection as New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open

				using scmdCommand as New SqlCommand(strSqlSelectCommand, scConnection)
					scmdCommand.CommandTimeout = 30
					' Each call needs new parameter objects, because a parameter can belong to
					' only one collection at a time.
					scmdCommand.Parameters.AddRange(aspParams)
					using sdaAdapter as New SqlDataAdapter(scmdCommand)

						' Retrieve the data from the database adding/overwriting rows as required.
						sdaAdapter.Fill(dsDataSet, "PosPriceBreakQuantity")

					end using
				end using

				scConnection.Close
			end using

		catch exAny as ThreadAbortException
			throw

		catch exAny as Exception
			throw new ApplicationException("clsDbPosPriceBreakQuantity.Fill: Error retrieving data from table ""PosPriceBreakQuantity"": " & exAny.Message, exAny)

		end try

	end sub
	''' <summary>
	''' Loads some records.
	''' </summary>
	''' <remarks>
	''' Result is placed in the "PosPriceBreakQuantity" table of the specified DataSet (creating it if required), tables in
	''' the DataSet with different names are ignored.
	''' </remarks>
	Friend Shared Sub FillLikeSort(dsDataSet as DataSet, strOrderBy as String, ParamArray aspParams() as SqlParameter)

		Try
			
			Dim strSqlSelectCommand as String
			Dim aspParam as SqlParameter
			Dim colstrWhere as New List(Of string)

			strSqlSelectCommand = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"

			for each aspParam in aspParams
				if not aspParam.ParameterName.StartsWith("@") then throw new ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				' As in FillLike, only String values are matched with LIKE. The caller supplies
				' any wildcards.
				if TypeOf aspParam.Value is String then
					colstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				else
					colstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				end if
			next

			if colstrWhere.Count > 0 then strSqlSelectCommand &= " WHERE " & Join(colstrWhere.ToArray, " AND ")
				
			' The same ORDER BY rules apply: it must come after WHERE, and strOrderBy is inserted
			' as text.
			strSqlSelectCommand &= " ORDER BY " & OrderByTerm(strOrderBy)
			using scConnection as New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open

				using scmdCommand as New SqlCommand(strSqlSelectCommand, scConnection)
					scmdCommand.CommandTimeout = 30
					' Each call needs new parameter objects, because a parameter can belong to
					' only one collection at a time.
					scmdCommand.Parameters.AddRange(aspParams)
					using sdaAdapter as New SqlDataAdapter(scmdCommand)

						' Retrieve the data from the database adding/overwriting rows as required.
						sdaAdapter.Fill(dsDataSet, "PosPriceBreakQuantity")

					end using
				end using

				scConnection.Close
			end using

		catch exAny as ThreadAbortException
			throw

		catch exAny as Exception
			throw new ApplicationException("clsDbPosPriceBreakQuantity.Fill: Error retrieving data from table ""PosPriceBreakQuantity"": " & exAny.Message, exAny)

		end try

	end sub


	''' <summary>
	''' Load a single record.
	''' </summary>
	''' <remarks>
	''' Result is placed in the "PosPriceBreakQuantity" table of the specified DataSet (creating it if required), tables in
	''' the DataSet with different names are ignored.
	''' </remarks>
	Friend Shared Sub Fill(dsDataSet as DataSet, guidPriceBreakQuantityID as Guid)

		Try
			
			Dim strSqlSelectCommand as String

			strSqlSelectCommand = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity] WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID"

			using scConnection as New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open

				using scmdCommand as New SqlCommand(strSqlSelectCommand, scConnection)
					scmdCommand.CommandTimeout = 30
					
					' AddWithValue infers the SQL type from the Guid, so the value is sent as a
					' uniqueidentifier.
					scmdCommand.Parameters.AddWithValue("@PriceBreakQuantityID", guidPriceBreakQuantityID)
					
					using sdaAdapter as New SqlDataAdapter(scmdCommand)

						' Retrieve the data from the database adding/overwriting rows as required.
						sdaAdapter.Fill(dsDataSet, "PosPriceBreakQuantity")

					end using
				end using

				scConnection.Close
			end using

		catch exAny as ThreadAbortException
			throw

		catch exAny as Exception
			throw new ApplicationException("clsDbPosPriceBreakQuantity.Fill: Error retrieving data from table ""PosPriceBreakQuantity"": " & exAny.Message, exAny)

		end try

	end sub
	''' <summary>
	''' Load a single record.
	''' </summary>
	''' <remarks>
	''' Result is placed in the "PosPriceBreakQuantity" table of the specified DataSet (creating it if required), tables in
	''' the DataSet with different names are ignored.
	''' </remarks>
	Friend Shared Sub FillSort(dsDataSet as DataSet, strOrderBy as String, guidPriceBreakQuantityID as Guid)

		Try
			
			Dim strSqlSelectCommand as String

			' The sort only orders the rows that match this id. strOrderBy follows the same rules
			' as in the filtered overloads.
			strSqlSelectCommand = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity] WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID ORDER BY " & OrderByTerm(strOrderBy)

			using scConnection as New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open

				using scmdCommand as New SqlCommand(strSqlSelectCommand, scConnection)
					scmdCommand.CommandTimeout = 30
					
					scmdCommand.Parameters.AddWithValue("@PriceBreakQuantityID", guidPriceBreakQuantityID)
					
					using sdaAdapter as New SqlDataAdapter(scmdCommand)

						' Retrieve the data from the database adding/overwriting rows as required.
						sdaAdapter.Fill(dsDataSet, "PosPriceBreakQuantity")

					end using
				end using

				scConnection.Close
			end using

		catch exAny as ThreadAbortException
			throw

		catch exAny as Exception
			throw new ApplicationException("clsDbPosPriceBreakQuantity.Fill: Error retrieving data from table ""PosPriceBreakQuantity"": " & exAny.Message, exAny)

		end try

	end sub


	''' <summary>
	''' Loads all records.
	''' </summary>
	''' <remarks>
	''' Result is placed in the "PosPriceBreakQuantity" table of the specified DataSet (creating it if required), tables in
	''' the DataSet with different names are ignored.
	''' </remarks>
	Friend Shared Sub Fill(dsDataSet as DataSet, scConnection as SqlConnection)

		Try
			
			Dim strSqlSelectCommand as String

			strSqlSelectCommand = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"

			' The caller owns this connection, and it is neither opened nor disposed here. If it
			' is closed, SqlDataAdapter.Fill opens it and closes it again afterwards; if it is
			' already open, it stays open.
			using scmdCommand as New SqlCommand(strSqlSelectCommand, scConnection)
				scmdCommand.CommandTimeout = 30
				
				using sdaAdapter as New SqlDataAdapter(scmdCommand)

					' Retrieve the data from the database adding/overwriting rows as required.
					sdaAdapter.Fill(dsDataSet, "PosPriceBreakQuantity")

				end using
			end using

		catch exAny as ThreadAbortException
			throw

		catch exAny as Exception
			throw new ApplicationException("clsDbPosPriceBreakQuantity.Fill: Error retrieving data from table ""PosPriceBreakQuantity"": " & exAny.Message, exAny)

		end try

	end sub
	''' <summary>
	''' Loads all records.
	''' </summary>
	''' <remarks>
	''' Result is placed in the "PosPriceBreakQuantity" table of the specified DataSet (creating it if required), tables in
	''' the DataSet with different names are ignored.
	''' </remarks>
	Friend Shared Sub FillSort(dsDataSet as DataSet, strOrderBy as String, scConnection as SqlConnection)

		Try
			
			Dim strSqlSelectCommand as String

			strSqlSelectCommand = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"
			' Without a filter, ORDER BY follows the FROM clause directly. strOrderBy must be a
			' valid ORDER BY list.
			strSqlSelectCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

			using scmdCommand as New SqlCommand(strSqlSelectCommand, scConnection)
				scmdCommand.CommandTimeout = 30
				
				using sdaAdapter as New SqlDataAdapter(scmdCommand)

					' Retrieve the data from the database adding/overwriting rows as required.
					sdaAdapter.Fill(dsDataSet, "PosPriceBreakQuantity")

				end using
			end using

		catch exAny as ThreadAbortException
			throw

		catch exAny as Exception
			throw new ApplicationException("clsDbPosPriceBreakQuantity.Fill: Error retrieving data from table ""PosPriceBreakQuantity"": " & exAny.Message, exAny)

		end try

	end sub


	''' <summary>
	''' Loads all records.
	''' </summary>
	''' <remarks>
	''' Result is placed in the "PosPriceBreakQuantity" table of the specified DataSet (creating it if required), tables in
	''' the DataSet with different names are ignored.
	''' </remarks>
	Friend Shared Sub Fill(dsDataSet as DataSet, scConnection as SqlConnection, ParamArray aspParams() as SqlParameter)

		Try
			
			Dim strSqlSelectCommand as String
			Dim aspParam as SqlParameter
			Dim colstrWhere as New List(Of string)

			strSqlSelectCommand = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"

			for each aspParam in aspParams
				if not aspParam.ParameterName.StartsWith("@") then throw new ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				colstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			next

			if colstrWhere.Count > 0 then strSqlSelectCommand &= " WHERE " & Join(colstrWhere.ToArray, " AND ")
				
			' The caller's connection is used without being disposed. Fill opens it only if it is
			' closed.
			using scmdCommand as New SqlCommand(strSqlSelectCommand, scConnection)
				scmdCommand.CommandTimeout = 30
				' Each call needs new parameter objects, because a parameter can belong to only
				' one collection at a time.
				scmdCommand.Parameters.AddRange(aspParams)
				using sdaAdapter as New SqlDataAdapter(scmdCommand)

					' Retrieve the data from the database adding/overwriting rows as required.
					sdaAdapter.Fill(dsDataSet, "PosPriceBreakQuantity")

				end using
			end using

		catch exAny as ThreadAbortException
			throw

		catch exAny as Exception
			throw new ApplicationException("clsDbPosPriceBreakQuantity.Fill: Error retrieving data from table ""PosPriceBreakQuantity"": " & exAny.Message, exAny)

		end try

	end sub
	''' <summary>
	''' Loads all records.
	''' </summary>
	''' <remarks>
	''' Result is placed in the "PosPriceBreakQuantity" table of the specified DataSet (creating it if required), tables in
	''' the DataSet with different names are ignored.
	''' </remarks>
	Friend Shared Sub FillSort(dsDataSet as DataSet, strOrderBy as String, scConnection as SqlConnection, ParamArray aspParams() as SqlParameter)

		Try
			
			Dim strSqlSelectCommand as String
			Dim aspParam as SqlParameter
			Dim colstrWhere as New List(Of string)

			strSqlSelectCommand = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"

			for each aspParam in aspParams
				if not aspParam.ParameterName.StartsWith("@") then throw new ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				colstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			next

			if colstrWhere.Count > 0 then strSqlSelectCommand &= " WHERE " & Join(colstrWhere.ToArray, " AND ")
				
			' ORDER BY must follow the WHERE clause built above.
			strSqlSelectCommand &= " ORDER BY " & OrderByTerm(strOrderBy)
			using scmdCommand as New SqlCommand(strSqlSelectCommand, scConnection)
				scmdCommand.CommandTimeout = 30
				scmdCommand.Parameters.AddRange(aspParams)
				using sdaAdapter as New SqlDataAdapter(scmdCommand)

					' Retrieve the data from the database adding/overwriting rows as required.
					sdaAdapter.Fill(dsDataSet, "PosPriceBreakQuantity")

				end using
			end using

		catch exAny as ThreadAbortException
			throw

		catch exAny as Exception
			throw new ApplicationException("clsDbPosPriceBreakQuantity.Fill: Error retrieving data from table ""PosPriceBreakQuantity"": " & exAny.Message, exAny)

		end try

	end sub

	''' <summary>
	''' Loads some records.
	''' </summary>
	''' <remarks>
	''' Result is placed in the "PosPriceBreakQuantity" table of the specified DataSet (creating it if required), tables in
	''' the DataSet with different names are ignored.
	''' </remarks>
	Friend Shared Sub FillLike(dsDataSet as DataSet, scConnection as SqlConnection, ParamArray aspParams() as SqlParameter)

		Try
			
			Dim strSqlSelectCommand as String
			Dim aspParam as SqlParameter
			Dim colstrWhere as New List(Of string)

			strSqlSelectCommand = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"

			for each aspParam in aspParams
				if not aspParam.ParameterName.StartsWith("@") then throw new ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				if TypeOf aspParam.Value is String then
					colstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				else
					colstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				end if
			next

			if colstrWhere.Count > 0 then strSqlSelectCommand &= " WHERE " & Join(colstrWhere.ToArray, " AND ")
				
			' The caller's connection is used without being disposed. Fill opens it only if it is
			' closed.
			using scmdCommand as New SqlCommand(strSqlSelectCommand, scConnection)
				scmdCommand.CommandTimeout = 30
				' Each call needs new parameter objects, because a parameter can belong to only
				' one collection at a time.
				scmdCommand.Parameters.AddRange(aspParams)
				using sdaAdapter as New SqlDataAdapter(scmdCommand)

					' Retrieve the data from the database adding/overwriting rows as required.
					sdaAdapter.Fill(dsDataSet, "PosPriceBreakQuantity")

				end using
			end using

		catch exAny as ThreadAbortException
			throw

		catch exAny as Exception
			throw new ApplicationException("clsDbPosPriceBreakQuantity.Fill: Error retrieving data from table ""PosPriceBreakQuantity"": " & exAny.Message, exAny)

		end try

	end sub
	''' <summary>
	''' Loads some records.
	''' </summary>
	''' <remarks>
	''' Result is placed in the "PosPriceBreakQuantity" table of the specified DataSet (creating it if required), tables in
	''' the DataSet with different names are ignored.
	''' </remarks>
	Friend Shared Sub FillLikeSort(dsDataSet as DataSet, strOrderBy as String, scConnection as SqlConnection, ParamArray aspParams() as SqlParameter)

		Try
			
			Dim strSqlSelectCommand as String
			Dim aspParam as SqlParameter
			Dim colstrWhere as New List(Of string)

			strSqlSelectCommand = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"

			for each aspParam in aspParams
				if not aspParam.ParameterName.StartsWith("@") then throw new ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				if TypeOf aspParam.Value is String then
					colstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				else
					colstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				end if
			next

			if colstrWhere.Count > 0 then strSqlSelectCommand &= " WHERE " & Join(colstrWhere.ToArray, " AND ")
				
			' ORDER BY must follow the WHERE clause built above. strOrderBy is inserted as text.
			strSqlSelectCommand &= " ORDER BY " & OrderByTerm(strOrderBy)
			using scmdCommand as New SqlCommand(strSqlSelectCommand, scConnection)
				scmdCommand.CommandTimeout = 30
				scmdCommand.Parameters.AddRange(aspParams)
				using sdaAdapter as New SqlDataAdapter(scmdCommand)

					' Retrieve the data from the database adding/overwriting rows as required.
					sdaAdapter.Fill(dsDataSet, "PosPriceBreakQuantity")

				end using
			end using

		catch exAny as ThreadAbortException
			throw

		catch exAny as Exception
			throw new ApplicationException("clsDbPosPriceBreakQuantity.Fill: Error retrieving data from table ""PosPriceBreakQuantity"": " & exAny.Message, exAny)

		end try

	end sub


	''' <summary>
	''' Load a single record.
	''' </summary>
	''' <remarks>
	''' Result is placed in the "PosPriceBreakQuantity" table of the specified DataSet (creating it if required), tables in
	''' the DataSet with different names are ignored.
	''' </remarks>
	Friend Shared Sub Fill(dsDataSet as DataSet, scConnection as SqlConnection, guidPriceBreakQuantityID as Guid)

		Try
			
			Dim strSqlSelectCommand as String

			strSqlSelectCommand = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity] WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID"

			' The caller's connection is used without being disposed. Fill opens it only if it is
			' closed.
			using scmdCommand as New SqlCommand(strSqlSelectCommand, scConnection)
				scmdCommand.CommandTimeout = 30
				
				scmdCommand.Parameters.AddWithValue("@PriceBreakQuantityID", guidPriceBreakQuantityID)
				
				using sdaAdapter as New SqlDataAdapter(scmdCommand)

					' Retrieve the data from the database adding/overwriting rows as required.
					sdaAdapter.Fill(dsDataSet, "PosPriceBreakQuantity")

				end using
			end using

		catch exAny as ThreadAbortException
			throw

		catch exAny as Exception
			throw new ApplicationException("clsDbPosPriceBreakQuantity.Fill: Error retrieving data from table ""PosPriceBreakQuantity"": " & exAny.Message, exAny)

		end try

	end sub
	''' <summary>
	''' Load a single record.
	''' </summary>
	''' <remarks>
	''' Result is placed in the "PosPriceBreakQuantity" table of the specified DataSet (creating it if required), tables in
	''' the DataSet with different names are ignored.
	''' </remarks>
	Friend Shared Sub FillSort(dsDataSet as DataSet, strOrderBy as String, scConnection as SqlConnection, guidPriceBreakQuantityID as Guid)

		Try
			
			Dim strSqlSelectCommand as String

			' The sort only orders the rows that match this id.
			strSqlSelectCommand = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity] WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID ORDER BY " & OrderByTerm(strOrderBy)

			using scmdCommand as New SqlCommand(strSqlSelectCommand, scConnection)
				scmdCommand.CommandTimeout = 30
				
				scmdCommand.Parameters.AddWithValue("@PriceBreakQuantityID", guidPriceBreakQuantityID)
				
				using sdaAdapter as New SqlDataAdapter(scmdCommand)

					' Retrieve the data from the database adding/overwriting rows as required.
					sdaAdapter.Fill(dsDataSet, "PosPriceBreakQuantity")

				end using
			end using

		catch exAny as ThreadAbortException
			throw

		catch exAny as Exception
			throw new ApplicationException("clsDbPosPriceBreakQuantity.Fill: Error retrieving data from table ""PosPriceBreakQuantity"": " & exAny.Message, exAny)

		end try

	end sub


	''' <summary>
	''' Loads all records.
	''' </summary>
	''' <remarks>
	''' Result is placed in the "PosPriceBreakQuantity" table of the specified DataSet (creating it if required), tables in
	''' the DataSet with different names are ignored.
	''' </remarks>
	Friend Shared Sub Fill(dsDataSet as DataSet, scConnection as SqlConnection, stTransaction as SqlTransaction)

		Try
			
			Dim strSqlSelectCommand as String

			strSqlSelectCommand = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"

			' When the connection has a pending local transaction, SqlClient rejects commands that
			' are not enlisted in it, so the transaction is passed here. It must belong to
			' scConnection. Changes made earlier in that transaction are visible to this read.
			using scmdCommand as New SqlCommand(strSqlSelectCommand, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 30
				
				using sdaAdapter as New SqlDataAdapter(scmdCommand)

					' Retrieve the data from the database adding/overwriting rows as required.
					sdaAdapter.Fill(dsDataSet, "PosPriceBreakQuantity")

				end using
			end using

		catch exAny as ThreadAbortException
			throw

		catch exAny as Exception
			throw new ApplicationException("clsDbPosPriceBreakQuantity.Fill: Error retrieving data from table ""PosPriceBreakQuantity"": " & exAny.Message, exAny)

		end try

	end sub
	''' <summary>
	''' Loads all records.
	''' </summary>
	''' <remarks>
	''' Result is placed in the "PosPriceBreakQuantity" table of the specified DataSet (creating it if required), tables in
	''' the DataSet with different names are ignored.
	''' </remarks>
	Friend Shared Sub FillSort(dsDataSet as DataSet, strOrderBy as String, scConnection as SqlConnection, stTransaction as SqlTransaction)

		Try
			
			Dim strSqlSelectCommand as String

			strSqlSelectCommand = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"
			' ORDER BY follows the FROM clause directly. strOrderBy must be a valid ORDER BY list.
			strSqlSelectCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

			' The command must be enlisted in the caller's pending transaction, or SqlClient
			' rejects it.
			using scmdCommand as New SqlCommand(strSqlSelectCommand, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 30
				
				using sdaAdapter as New SqlDataAdapter(scmdCommand)

					' Retrieve the data from the database adding/overwriting rows as required.
					sdaAdapter.Fill(dsDataSet, "PosPriceBreakQuantity")

				end using
			end using

		catch exAny as ThreadAbortException
			throw

		catch exAny as Exception
			throw new ApplicationException("clsDbPosPriceBreakQuantity.Fill: Error retrieving data from table ""PosPriceBreakQuantity"": " & exAny.Message, exAny)

		end try

	end sub

end class
