/*
 * Binds the calendar's task tree to an external list data source. TasksDataBinding keeps one
 * source field name for each TasksDataBindingPropertyIds slot. Convert turns raw field values into
 * typed task values, and BoundPropertySet writes values back inside edit and wiring brackets. The
 * nested TasksAdapter shows the hierarchical root task collection to the base binding code as a
 * flat depth-first list. During a full synchronization it also gathers incoming tasks by Id, so
 * FullSynchronization can attach each task to its parent after every row is read, and only then
 * build the flat table and the task dependencies. The small classes at the end carry streaming
 * settings and error or initialization details.
 */
using System;
using System.Data;
using System.Text;
using System.Collections;
using System.Collections.Generic;
using System.Drawing.Design;
using System.Windows.Forms;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Reflection;
using System.Globalization;
using System.Resources;

using Infragistics.Win;
using Infragistics.Shared;


// This file contains classes for implementing TasksDataBinding Feature.
//
namespace Infragistics.Win.UltraWinSchedule
{
	[TypeConverter( typeof(ExpandableObjectConverter) )]
	public class TasksDataBinding : DataBindingsBase
	{
		/// <summary>
		/// Created on first access to ItemList and kept afterwards, so the pending sync dictionary
		/// it owns lives across the base synchronization run.
		/// </summary>
		private TasksAdapter tasksAdapter;
		/// <summary>
		/// Format string and provider handed to every conversion in Convert; null means none was
		/// set, and then the ShouldSerialize methods report false.
		/// </summary>
		private string dateTimeFormatString;
		private IFormatProvider dateTimeFormatInfo;

		internal TasksDataBinding( UltraCalendarInfo calendarInfo )
			: base( calendarInfo, 13 )
		{ }

		/// <summary>
		/// Builds the adapter lazily around the owner's Tasks collection, so the first access needs
		/// a non-null OwnerCalendarInfo.
		/// </summary>
		internal override DataBoundItemsBase ItemList
		{
			get
			{
				if ( this.tasksAdapter == null )
				{
					this.tasksAdapter = new TasksAdapter( this.OwnerCalendarInfo.Tasks );
				}

				return this.tasksAdapter;
			}
		}

		/// <summary>
		/// Always throws with a localized message, so binding through per-item property descriptors
		/// is refused for tasks.
		/// </summary>
		protected override PropertyDescriptor ItemPropertyDescriptorCreator( Type type, string name )
		{
			throw new Exception( SR.GetString( "LE_AppointmentsDataBinding_CannotBind" ) );
		}

		/// <summary>
		/// Wraps the list row and its index in a new Task, and reports validity to the base through
		/// the result of DirtyItem on the owning calendar.
		/// </summary>
		internal override IDataBoundItem DataBoundItemCreator( int listIndex, object listObject, out bool isValidItem )
		{
			Task task = new Task( listIndex, listObject );

			IDataBoundItem item = task;

			isValidItem = item.DirtyItem( this.OwnerCalendarInfo, true );

			return item;
		}

		/// <summary>
		/// When the source goes away, the owner's tasks are cleared with full notifications;
		/// nothing happens if there is no owner.
		/// </summary>
		protected internal override void OnDataSourceRemoved( )
		{
			UltraCalendarInfo ownerCalendarInfo = this.OwnerCalendarInfo;

			if ( ownerCalendarInfo != null )
				ownerCalendarInfo.Tasks.Clear( TasksCollection.Notification.All, false, false );
		}

		/// <summary>
		/// Returns early without an owner. Otherwise it runs the base synchronization, which fills
		/// the adapter's pending dictionary, then builds the parent/child tree from that
		/// dictionary, and finally sets up dependencies over the whole tree.
		/// </summary>
		protected override void FullSynchronization( IList itemList, IList boundList )
		{
			UltraCalendarInfo ownerCalendarInfo = this.OwnerCalendarInfo;
			
			// cache the Tasks collection
			TasksCollection tasksColl = ownerCalendarInfo != null ? ownerCalendarInfo.Tasks : null;

			if (tasksColl == null)
				return;

			// Entries left over from an earlier run are cleared first, so tasks from old rows are
			// not inserted again by the loop below.
			Dictionary<Guid, Task> pendingSyncList = this.tasksAdapter != null ? this.tasksAdapter.PendingSyncList : null;
			if ( pendingSyncList != null && pendingSyncList.Count > 0 )
			{
				pendingSyncList.Clear( );
			}

			base.FullSynchronization( itemList, boundList );

			// Read again after the base run, because the adapter creates the dictionary lazily in
			// Add_FullSynchronization and it may not have existed before.
			pendingSyncList = this.tasksAdapter != null ? this.tasksAdapter.PendingSyncList : null;
			if ( pendingSyncList != null )
			{
				Dictionary<Guid,Task>.ValueCollection values = pendingSyncList.Values;
				
				foreach ( Task task in values )
				{
					// Get the parent id and find it in the pendingSyncList
					Task parentTask = null;
					TasksCollection parentTasksCollection = null;
					// The dictionary already holds every row when this loop starts, so a child row
					// may come before its parent in the source. Example: A has no parent, B has
					// A's Id as parent, and C has an Id that is not in the dictionary. A goes to
					// the root, B goes under A, and C gets no collection and is not inserted.
					Nullable<Guid> parentId = task.GetParentTaskId( ownerCalendarInfo );

					if ( parentId != null &&
						!parentId.Value.Equals( Guid.Empty ) )
					{
						if ( pendingSyncList.TryGetValue( parentId.Value, out parentTask ) )
							parentTasksCollection = parentTask.Tasks;
					}
					else
					{
						// Put at the root
						parentTasksCollection = tasksColl;
					}

					if ( parentTasksCollection != null )
						parentTasksCollection.InsertHelper( -1, task, TasksCollection.Notification.All, false);
				}
			}

			// The flat table is built only after the whole tree is assembled, so dependencies can
			// resolve tasks at any depth.
			Dictionary<Guid,Task> flatTable = new Dictionary<Guid,Task>(0);

			// Initialize and save a flattened task list so that we can add the task dependencies after the
			// tasks have been added to the collection
			//
			tasksColl.InitializeFlatTaskTable( ref flatTable );

			// Initialize all of the task dependency objects
			tasksColl.InitializeTaskDependencies( flatTable );
		}

		#region TasksDataBindingPropertyIds

		/// <summary>
		/// Shortcut to the owner's Tasks; it needs a non-null OwnerCalendarInfo.
		/// </summary>
		internal TasksCollection TasksCollection
		{
			get
			{
				return this.OwnerCalendarInfo.Tasks;
			}
		}

		/// <summary>
		/// Each member property reads and writes one slot of PropertyNames, indexed by the enum
		/// value. Setting a name goes through SetPropertyName, which strips it, compares it
		/// case-insensitively and rebuilds the descriptors.
		/// </summary>
		[LocalizedDescription( "TasksDataBinding_AllPropertiesMember" )]
		[DefaultValue( null )]
		[Editor( "System.Windows.Forms.Design.DataMemberFieldEditor, System.Design", typeof( UITypeEditor ) )]
		[LocalizedCategory( "LC_Data" )]
		public string AllPropertiesMember
		{
			get { return this.GetPropertyName( TasksDataBindingPropertyIds.AllPropertiesMember ); }
			set { this.SetPropertyName( value, TasksDataBindingPropertyIds.AllPropertiesMember ); }
		}

		[LocalizedDescription( "TasksDataBinding_StartDateTimeMember" )]
		[DefaultValue( null )]
		[Editor( "System.Windows.Forms.Design.DataMemberFieldEditor, System.Design", typeof( UITypeEditor ) )]
		[LocalizedCategory( "LC_Data" )]
		public string StartDateTimeMember
		{
			get { return this.GetPropertyName( TasksDataBindingPropertyIds.StartDateTimeMember ); }
			set { this.SetPropertyName( value, TasksDataBindingPropertyIds.StartDateTimeMember ); }
		}

		[LocalizedDescription( "TasksDataBinding_ConstraintMember" )]
		[DefaultValue( null )]
		[Editor( "System.Windows.Forms.Design.DataMemberFieldEditor, System.Design", typeof( UITypeEditor ) )]
		[LocalizedCategory( "LC_Data" )]
		public string ConstraintMember
		{
			get { return this.GetPropertyName( TasksDataBindingPropertyIds.ConstraintMember ); }
			set { this.SetPropertyName( value, TasksDataBindingPropertyIds.ConstraintMember ); }
		}

		[LocalizedDescription( "TasksDataBinding_ConstraintDateTimeMember" )]
		[DefaultValue( null )]
		[Editor( "System.Windows.Forms.Design.DataMemberFieldEditor, System.Design", typeof( UITypeEditor ) )]
		[LocalizedCategory( "LC_Data" )]
		public string ConstraintDateTimeMember
		{
			get { return this.GetPropertyName( TasksDataBindingPropertyIds.ConstraintDateTimeMember ); }
			set { this.SetPropertyName( value, TasksDataBindingPropertyIds.ConstraintDateTimeMember ); }
		}

		[LocalizedDescription( "TasksDataBinding_DeadlineMember" )]
		[DefaultValue( null )]
		[Editor( "System.Windows.Forms.Design.DataMemberFieldEditor, System.Design", typeof( UITypeEditor ) )]
		[LocalizedCategory( "LC_Data" )]
		public string DeadlineMember
		{
			get { return this.GetPropertyName( TasksDataBindingPropertyIds.DeadlineMember ); }
			set { this.SetPropertyName( value, TasksDataBindingPropertyIds.DeadlineMember ); }
		}

		[LocalizedDescription( "TasksDataBinding_MilestoneMember" )]
		[DefaultValue( null )]
		[Editor( "System.Windows.Forms.Design.DataMemberFieldEditor, System.Design", typeof( UITypeEditor ) )]
		[LocalizedCategory( "LC_Data" )]
		public string MilestoneMember
		{
			get { return this.GetPropertyName( TasksDataBindingPropertyIds.MilestoneMember ); }
			set { this.SetPropertyName( value, TasksDataBindingPropertyIds.MilestoneMember ); }
		}

		[LocalizedDescription( "TasksDataBinding_NotesMember" )]
		[DefaultValue( null )]
		[Editor( "System.Windows.Forms.Design.DataMemberFieldEditor, System.Design", typeof( UITypeEditor ) )]
		[LocalizedCategory( "LC_Data" )]
		public string NotesMember
		{
			get { return this.GetPropertyName( TasksDataBindingPropertyIds.NotesMember ); }
			set { this.SetPropertyName( value, TasksDataBindingPropertyIds.NotesMember ); }
		}

		[LocalizedDescription( "TasksDataBinding_PercentCompleteMember" )]
		[DefaultValue( null )]
		[Editor( "System.Windows.Forms.Design.DataMemberFieldEditor, System.Design", typeof( UITypeEditor ) )]
		[LocalizedCategory( "LC_Data" )]
		public string PercentCompleteMember
		{
			get { return this.GetPropertyName( TasksDataBindingPropertyIds.PercentCompleteMember ); }
			set { this.SetPropertyName( value, TasksDataBindingPropertyIds.PercentCompleteMember ); }
		}

		[LocalizedDescription( "TasksDataBinding_NameMember" )]
		[DefaultValue( null )]
		[Editor( "System.Windows.Forms.Design.DataMemberFieldEditor, System.Design", typeof( UITypeEditor ) )]
		[LocalizedCategory( "LC_Data" )]
		public string NameMember
		{
			get { return this.GetPropertyName( TasksDataBindingPropertyIds.NameMember ); }
			set { this.SetPropertyName( value, TasksDataBindingPropertyIds.NameMember ); }
		}

		/// <summary>
		/// IdMember has no case in FromBoundPropId, so it maps to TaskBoundPropertyIds.None there.
		/// Convert still reads it as a Guid.
		/// </summary>
		[LocalizedDescription( "TasksDataBinding_IdMember" )]
		[DefaultValue( null )]
		[Editor( "System.Windows.Forms.Design.DataMemberFieldEditor, System.Design", typeof( UITypeEditor ) )]
		[LocalizedCategory( "LC_Data" )]
		public string IdMember
		{
			get { return this.GetPropertyName( TasksDataBindingPropertyIds.IdMember ); }
			set { this.SetPropertyName( value, TasksDataBindingPropertyIds.IdMember ); }
		}

		[LocalizedDescription( "TasksDataBinding_ParentTaskIdMember" )]
		[DefaultValue( null )]
		[Editor( "System.Windows.Forms.Design.DataMemberFieldEditor, System.Design", typeof( UITypeEditor ) )]
		[LocalizedCategory( "LC_Data" )]
		public string ParentTaskIdMember
		{
			get { return this.GetPropertyName( TasksDataBindingPropertyIds.ParentTaskIdMember ); }
			set { this.SetPropertyName( value, TasksDataBindingPropertyIds.ParentTaskIdMember ); }
		}

		[LocalizedDescription( "TasksDataBinding_ProjectKeyMember" )]
		[DefaultValue( null )]
		[Editor( "System.Windows.Forms.Design.DataMemberFieldEditor, System.Design", typeof( UITypeEditor ) )]
		[LocalizedCategory( "LC_Data" )]
		public string ProjectKeyMember
		{
			get { return this.GetPropertyName( TasksDataBindingPropertyIds.ProjectKeyMember ); }
			set { this.SetPropertyName( value, TasksDataBindingPropertyIds.ProjectKeyMember ); }
		}

		[LocalizedDescription( "TasksDataBinding_DurationMember" )]
		[DefaultValue( null )]
		[Editor( "System.Windows.Forms.Design.DataMemberFieldEditor, System.Design", typeof( UITypeEditor ) )]
		[LocalizedCategory( "LC_Data" )]
		public string DurationMember
		{
			get { return this.GetPropertyName( TasksDataBindingPropertyIds.DurationMember ); }
			set { this.SetPropertyName( value, TasksDataBindingPropertyIds.DurationMember ); }
		}
		
		/// <summary>
		/// Defaults to local time. In the universal mode, BoundPropertySet converts DateTime values
		/// to UTC before writing, and SaveTask streams dates with DateTimeKind.Utc.
		/// </summary>
		private DateSerializationMode dateSerializationMode = DateSerializationMode.SerializeDatesAsLocalTime;
		[LocalizedDescription ( "TasksDataBinding_DateSerializationMode"  )]
		[LocalizedCategory( "LC_Data" )]
		public virtual DateSerializationMode DateSerializationMode
		{
			get { return this.dateSerializationMode; }
			set
			{
				if ( value != this.dateSerializationMode )
				{
					this.dateSerializationMode = value;
					this.NotifyPropChange( PropertyIds.DateSerializationMode );
				}
			}
		}

		/// <summary>
		/// Determines whether the property should be persisted in code gen.
		/// </summary>
		protected bool ShouldSerializeDateSerializationMode( )
		{
			// Persisted only when it differs from the local-time default.
			return this.DateSerializationMode != DateSerializationMode.SerializeDatesAsLocalTime;
		}

		/// <summary>
		/// Resets the property value.
		/// </summary>
		[EditorBrowsable( EditorBrowsableState.Advanced )]
		public void ResetDateSerializationMode()
		{
			this.DateSerializationMode = DateSerializationMode.SerializeDatesAsLocalTime;
		}

		/// <summary>
		/// Only the StartDateTimeMember conversion passes this mode, through ConvertDateTimeHelper.
		/// The other date members go through DataBindConvert without it.
		/// </summary>
		private DateDeserializationMode dateDeserializationMode = DateDeserializationMode.Default;
		[LocalizedDescription ( "TasksDataBinding_DateDeserializationMode"  )]
		[LocalizedCategory( "LC_Data" )]
		public DateDeserializationMode DateDeserializationMode
		{
			get { return this.dateDeserializationMode; }
			set
			{
				if ( value != this.dateDeserializationMode )
				{
					this.dateDeserializationMode = value;
					this.NotifyPropChange( PropertyIds.DateDeserializationMode );
				}
			}
		}

		/// <summary>
		/// Determines whether the property should be persisted in code gen.
		/// </summary>
		protected bool ShouldSerializeDateDeserializationMode( )
		{
			return this.DateDeserializationMode != DateDeserializationMode.Default;
		}

		/// <summary>
		/// Resets the property value.
		/// </summary>
		[EditorBrowsable( EditorBrowsableState.Advanced )]
		public void ResetDateDeserializationMode()
		{
			this.DateDeserializationMode = DateDeserializationMode.Default;
		}
		
		/// <summary>
		/// Used as the format for every member conversion in Convert, not only for dates.
		/// </summary>
		[LocalizedDescription( "TasksDataBinding_DateTimeFormatString" )]
		[LocalizedCategory( "LC_Data" )]
		public virtual string DateTimeFormatString
		{
			get
			{
				return this.dateTimeFormatString;
			}

			set
			{
				if ( value != this.dateTimeFormatString )
				{
					this.dateTimeFormatString = value;
					this.NotifyPropChange( PropertyIds.DateTimeFormatString );
				}
			}
		}
		
		/// <summary>
		/// Determines whether the property should be persisted in code gen.
		/// </summary>
		protected bool ShouldSerializeDateTimeFormatString( )
		{
			return this.DateTimeFormatString != null;
		}
		
		/// <summary>
		/// Resets the property value.
		/// </summary>
		[EditorBrowsable( EditorBrowsableState.Advanced )]
		public void ResetDateTimeFormatString()
		{
			this.DateTimeFormatString = null;
		}
		
		[LocalizedDescription( "TasksDataBinding_DateTimeFormatInfo" )]
		[LocalizedCategory( "LC_Data" )]
		public virtual IFormatProvider DateTimeFormatInfo
		{
			get
			{
				return this.dateTimeFormatInfo;
			}

			set
			{
				// This is a reference comparison, so assigning a different provider instance with
				// equal settings still raises the change notification.
				if ( value != this.dateTimeFormatInfo )
				{
					this.dateTimeFormatInfo = value;
					this.NotifyPropChange( PropertyIds.DateTimeFormatInfo );
				}
			}
		}
		
		/// <summary>
		/// Determines whether the property should be persisted in code gen.
		/// </summary>
		protected bool ShouldSerializeDateTimeFormatInfo( )
		{
			return this.DateTimeFormatInfo != null;
		}
		
		/// <summary>
		/// Resets the property value.
		/// </summary>
		[EditorBrowsable( EditorBrowsableState.Advanced )]
		public void ResetDateTimeFormatInfo()
		{
			this.DateTimeFormatInfo = null;
		}
		
		/// <summary>
		/// True as soon as any slot holds a non-empty name. A null array counts as zero slots and
		/// gives false.
		/// </summary>
		private bool IsMemberPropertySet
		{
			get
			{
				string[] propertyNames = this.PropertyNames;
				int count = propertyNames == null ? 0 : propertyNames.Length;
				for ( int i = 0; i < count; i++ )
				{
					if ( !string.IsNullOrEmpty( propertyNames[ i ] ) )
					{
						return true;
					}
				}

				return false;
			}
		}

		/// <summary>
		/// Only Name, StartDateTime and Duration are required. BoundPropertyGet raises a data error
		/// only for these when the bound value is missing.
		/// </summary>
		internal bool IsRequired( TasksDataBindingPropertyIds propId )
		{
			switch ( propId )
			{
				case TasksDataBindingPropertyIds.NameMember: // Required 
				case TasksDataBindingPropertyIds.StartDateTimeMember: // Required
				case TasksDataBindingPropertyIds.DurationMember: // Required
					return true;
				default:
					return false;
			}
		}

		#region PropertyName support

		/// <summary>
		/// Casts the enum straight to an array index, so every id used here must fall inside the
		/// PropertyNames array.
		/// </summary>
		private string GetPropertyName( TasksDataBindingPropertyIds propId )
		{
			return this.PropertyNames[ (int)propId ];
		}

		/// <summary>
		/// Example: if the slot holds "Start" and "start" is assigned, the case-insensitive match
		/// leaves everything unchanged. If "Begin" is assigned, the slot is replaced, the
		/// descriptors are rebuilt, each task in the root collection has that bound value dirtied,
		/// and a change notification is raised. Dirtying is skipped when the slot was empty before.
		/// </summary>
		private void SetPropertyName( string name, TasksDataBindingPropertyIds propId )
		{
			string propertyNameStripped = DataBindingUtils.StripMember( name );
			string existingMemberName = this.PropertyNames[ (int)propId ];

			if (
				!string.Equals(
					propertyNameStripped,
					existingMemberName,
					StringComparison.InvariantCultureIgnoreCase ) )
			{
				bool dirty = !string.IsNullOrEmpty( existingMemberName );
				this.PropertyNames[ (int)propId ] = propertyNameStripped;

				// Descriptors are rebuilt before the tasks are dirtied, so any later read of those
				// tasks finds the descriptor for the new name.
				this.InitializePropertyDescriptors( );

				if ( dirty && this.OwnerCalendarInfo != null )
				{
					TasksCollection tasks = this.OwnerCalendarInfo.Tasks;
					for ( int i = 0; i < tasks.Count; i++ )
					{
						Task task = tasks[ i ];
						task.DirtyBoundPropertyValue( propId );
					}
				}

				this.NotifyPropChange( propId );
			}
		}
		#endregion // PropertyName support

		#region FromBoundPropId

		/// <summary>
		/// Maps a binding slot to the matching task property id. IdMember and any other unlisted id
		/// give None.
		/// </summary>
		internal static TaskBoundPropertyIds FromBoundPropId( TasksDataBindingPropertyIds propId )
		{
			switch ( propId )
			{
				case TasksDataBindingPropertyIds.AllPropertiesMember:
					return TaskBoundPropertyIds.All;

				case TasksDataBindingPropertyIds.DurationMember:
					return TaskBoundPropertyIds.Duration;

				case TasksDataBindingPropertyIds.NameMember:
					return TaskBoundPropertyIds.Name;

				case TasksDataBindingPropertyIds.StartDateTimeMember:
					return TaskBoundPropertyIds.StartDateTime;

				case TasksDataBindingPropertyIds.ParentTaskIdMember:
					return TaskBoundPropertyIds.ParentTaskId;

				case TasksDataBindingPropertyIds.ProjectKeyMember:
					return TaskBoundPropertyIds.ProjectKey;

				case TasksDataBindingPropertyIds.ConstraintMember:
					return TaskBoundPropertyIds.Constraint;

				case TasksDataBindingPropertyIds.ConstraintDateTimeMember:
					return TaskBoundPropertyIds.ConstraintDateTime;

				case TasksDataBindingPropertyIds.DeadlineMember:
					return TaskBoundPropertyIds.Deadline;

				case TasksDataBindingPropertyIds.MilestoneMember:
					return TaskBoundPropertyIds.Milestone;

				case TasksDataBindingPropertyIds.NotesMember:
					return TaskBoundPropertyIds.Notes;

				case TasksDataBindingPropertyIds.PercentCompleteMember:
					return TaskBoundPropertyIds.PercentComplete;

				default:
					return TaskBoundPropertyIds.None;
			}
		}
		#endregion // FromBoundPropId

		#endregion // TasksDataBindingPropertyIds		


		#region Data Binding GET/SET methods


		/// <summary>
		/// Starts with DBNull and returns false when there is no binding list, no descriptor for
		/// the slot, or the getter throws. Otherwise the result comes from Convert.
		/// </summary>
		internal bool BoundPropertyGet( Task task, TasksDataBindingPropertyIds propId, out object value )
		{
			value = DBNull.Value;
			if ( this.BindingList == null )
				return false;

			IDataBoundItem dataBoundItem = task;
			// Without a task there is no list object, and null is passed to the descriptor's
			// GetValue.
			Object listObj = dataBoundItem != null ? dataBoundItem.ListObject : null;

			UltraCalendarInfo info = this.OwnerCalendarInfo;

			PropertyDescriptor prop = this.PropertyDescriptors[ (int)propId ];

			if ( prop == null )
				return false;

			object oldValue = null;
			try
			{
				oldValue = prop.GetValue( listObj );
			}
			catch
			{
				return false;
			}

			if ( oldValue == null || oldValue == DBNull.Value )
			{
				// A missing required value is reported only when the task was not loaded through
				// the all-properties member.
				if ( task.usedAllProperties == false && this.IsRequired( propId ) == true )
				{
					string message = SR.GetString( "TasksDataBinding_TaskDataError_DialogMessage" );

					TaskDataErrorEventArgs e = new TaskDataErrorEventArgs(
						task, propId, this.ShowErrorMessageBox, this.PropertyNames[ (int)propId ], oldValue, message );

					this.OwnerCalendarInfo.OnTaskDataError( e );

					// If the handler leaves ShowMessageBox true, the box is shown once and
					// ShowErrorMessageBox is turned off, so later missing values raise the event
					// but show no box.
					if ( e.ShowMessageBox )
					{
						// Do not continue to prompt for further errors.
						this.ShowErrorMessageBox = false;
						Infragistics.Win.UltraMessageBox.UltraMessageBoxManager.Show( message, SR.GetString( "TasksDataBinding_TaskDataError_DialogTitle" ) );
					}
				}
			}

			// A missing value still reaches Convert, which returns false for null or DBNull.
			return this.Convert( oldValue, propId, out value );
		}

		/// <summary>
		/// The target type depends on the slot. The culture stays null, so only the format string
		/// and provider affect parsing. The result is the conversion flag, which is false for null,
		/// DBNull and unlisted ids, and then value stays DBNull.
		/// </summary>
		internal bool Convert( object rawValue, TasksDataBindingPropertyIds propId, out object value )
		{
			value = DBNull.Value;

			bool convertFlag = false;
			CultureInfo culture = null;
			string formatString = this.DateTimeFormatString;
			IFormatProvider formatInfo = this.DateTimeFormatInfo;

			if ( rawValue != DBNull.Value && rawValue != null )
			{
				switch ( propId )
				{
					case TasksDataBindingPropertyIds.StartDateTimeMember:
						// The start date is the only member that uses both date modes. The flag is
						// true only if a DateTime came back.
						value = DataBindingsBase.ConvertDateTimeHelper( rawValue, this.DateSerializationMode, this.DateDeserializationMode, formatString, formatInfo );
						convertFlag = value is DateTime;
						break;

					case TasksDataBindingPropertyIds.DurationMember:
						value = DataBindingUtils.DataBindConvert( rawValue, typeof( TimeSpan ), culture, formatString, formatInfo, out convertFlag );
						break;

					case TasksDataBindingPropertyIds.NameMember:
						value = DataBindingUtils.DataBindConvert( rawValue, typeof( string ), culture, formatString, formatInfo, out convertFlag );
						break;

					case TasksDataBindingPropertyIds.ProjectKeyMember:
						value = DataBindingUtils.DataBindConvert( rawValue, typeof( string ), culture, formatString, formatInfo, out convertFlag );
						break;

					case TasksDataBindingPropertyIds.ParentTaskIdMember:
					case TasksDataBindingPropertyIds.IdMember:
						value = DataBindingUtils.DataBindConvert( rawValue, typeof( System.Guid ), culture, formatString, formatInfo, out convertFlag );
						break;

					case TasksDataBindingPropertyIds.ConstraintMember:
						object tempValue = DataBindingUtils.DataBindConvert( rawValue, typeof( int ), culture, formatString, formatInfo, out convertFlag );
						// Example: a raw "3" converts to 3. If 3 is a defined TaskConstraint it
						// becomes that constraint; if not, the value is None while the flag stays
						// true. When the int conversion fails, the value is None and the flag is
						// false.
						value = convertFlag && tempValue is int && Enum.IsDefined( typeof( TaskConstraint ), (int)tempValue ) ? (TaskConstraint)(int)tempValue : TaskConstraint.None;
						break;

					case TasksDataBindingPropertyIds.ConstraintDateTimeMember:
						value = DataBindingUtils.DataBindConvert( rawValue, typeof( DateTime ), culture, formatString, formatInfo, out convertFlag );
						break;

					case TasksDataBindingPropertyIds.DeadlineMember:
						value = DataBindingUtils.DataBindConvert( rawValue, typeof( DateTime ), culture, formatString, formatInfo, out convertFlag );
						break;

					case TasksDataBindingPropertyIds.MilestoneMember:
						value = DataBindingUtils.DataBindConvert( rawValue, typeof( Boolean ), culture, formatString, formatInfo, out convertFlag );
						break;

					case TasksDataBindingPropertyIds.NotesMember:
						value = DataBindingUtils.DataBindConvert( rawValue, typeof( string ), culture, formatString, formatInfo, out convertFlag );
						break;

					case TasksDataBindingPropertyIds.PercentCompleteMember:
						value = DataBindingUtils.DataBindConvert( rawValue, typeof( float ), culture, formatString, formatInfo, out convertFlag );
						break;

					case TasksDataBindingPropertyIds.AllPropertiesMember:
						// The raw value must be a byte array. Any other type gives null and false.
						byte[] taskData = rawValue as byte[];
						value = taskData != null ? Task.FromBytes( taskData ) : null;
						convertFlag = value is Task;
						break;

					default:
						break;
				}
			}

			return convertFlag;
		}

		/// <summary>
		/// Returns false for a null or disposed task, a row with no list object, a slot with no
		/// descriptor, or a setter that throws. It returns true only when the value was written.
		/// </summary>
		internal bool BoundPropertySet(
			Task task,
			TasksDataBindingPropertyIds propId,
			object value )
		{
			if ( task == null || task.Disposed == true )
				return false;

			IDataBoundItem dataBoundItem = task;
			object listObj = dataBoundItem.ListObject;
			if ( listObj == null )
				return false;

			PropertyDescriptor prop = this.PropertyDescriptors[ (int)propId ];
			if ( prop != null )
			{
				// The unwire and rewire calls, and BeginEdit and EndEdit, bracket the write. The
				// finally block also runs when the inner catch returns false, so each pair stays
				// balanced on failure.
				this.WireDataSource( false );
				
				DataBindingsBase.BeginEdit( listObj );

				try
				{
					#region Convert To Universal Time

					// Example: in a UTC+2 zone, a local 10:00 is stored as 08:00 UTC. Values of
					// other types pass through unchanged.
					if ( this.DateSerializationMode == Infragistics.Win.UltraWinSchedule.DateSerializationMode.SerializeDatesAsUniversalTime &&
						value is DateTime )
						value = ((DateTime)value).ToUniversalTime();

					#endregion // Convert To Universal Time
					
					// A null value is written as DBNull, so clearing a field reaches the source as
					// a database null.
					if ( value == null )
						value = System.DBNull.Value;

					try
					{
						prop.SetValue( listObj, value );
					}
					catch
					{
						return false;
					}
				}
				finally
				{
					DataBindingsBase.EndEdit( listObj );

					this.WireDataSource( true );
				}

				return true;
			}

			return false;
		}

		#endregion // Data Binding GET/SET methods

		/// <summary>
		/// Needs code generation when any member name is set, any of the four date or format
		/// settings differs from its default, or the base has state of its own.
		/// </summary>
		public override bool ShouldSerialize()
		{
			return this.IsMemberPropertySet ||
				this.ShouldSerializeDateSerializationMode() ||
				this.ShouldSerializeDateDeserializationMode() ||
				this.ShouldSerializeDateTimeFormatInfo() ||
				this.ShouldSerializeDateTimeFormatString() ||
				base.ShouldSerialize();
		}

		// Summary:
		//	Resets the properties.
		public override void Reset()
		{
			// Resets the four settings kept by this class; the base reset handles everything else.
			this.ResetDateSerializationMode( );
			this.ResetDateDeserializationMode();
			this.ResetDateTimeFormatString();
			this.ResetDateTimeFormatInfo();

			base.Reset();
		}


		/// <summary>
		/// Uses the UTC kind only in the universal serialization mode and Unspecified otherwise.
		/// The true flag marks the stream as going to the data source.
		/// </summary>
		internal byte[] SaveTask( Task task )
		{
			TasksDataBindingStreamingContext context = new TasksDataBindingStreamingContext(
				this.DateSerializationMode == Infragistics.Win.UltraWinSchedule.DateSerializationMode.SerializeDatesAsUniversalTime ? DateTimeKind.Utc : DateTimeKind.Unspecified, true );

			return task.Save( context );
		}

		/// <summary>
		/// Lets the base binding code treat the task tree as one list. Index, count and enumeration
		/// all go through a cached depth-first flattening, and every mutation drops that cache.
		/// </summary>
		private class TasksAdapter : DataBoundItemsBase
		{
			private RootTasksCollection tasks;
			private List<Task> flatList;
			/// <summary>
			/// Filled only by Add_FullSynchronization and keyed by task Id. FullSynchronization
			/// clears it before a run and reads it afterwards.
			/// </summary>
			private Dictionary<Guid, Task> pendingSyncList;

			public TasksAdapter( RootTasksCollection tasks )
			{
				this.tasks = tasks;
			}

			/// <summary>
			/// Rebuilt on demand after any mutator sets the field to null.
			/// </summary>
			private List<Task> FlatList
			{
				get
				{
					if ( this.flatList == null )
					{
						this.flatList = new List<Task>( );
						PopulateFlatList( this.tasks, this.flatList );
					}

					return this.flatList;
				}
			}

			/// <summary>
			/// Preorder walk that descends only into summary tasks. Example: if summary A holds A1
			/// and A2 and B follows, the result is [A, A1, A2, B].
			/// </summary>
			private static void PopulateFlatList( TasksCollection tasks, List<Task> list )
			{
				for ( int i = 0, count = tasks.Count; i < count; i++ )
				{
					Task task = tasks[ i ];

					list.Add( task );

					if ( task.IsSummary )
						PopulateFlatList( task.Tasks, list );
				}
			}

			/// <summary>
			/// With dirtyEveryItem, the flat cache is dropped and all tasks are dirtied. The
			/// data-source change and the Tasks property change are signalled either way.
			/// </summary>
			public override void DirtyList( bool dirtyEveryItem )
			{
				if ( dirtyEveryItem )
				{
					this.flatList = null;

					this.tasks.DirtyAllTasks( false );
				}

				this.tasks.OnDataSourceChanged( null );

				this.tasks.NotifyPropChange( PropertyIds.Tasks );
			}

			public override void Clear( )
			{
				this.flatList = null;

				this.tasks.Clear( TasksCollection.Notification.All, false, false );
			}

			public override int Add( object value )
			{
				this.flatList = null;

				// The returned index is the root count taken before the append, which is the new
				// task's position among the root tasks.
				int idx = this.tasks.Count;

				this.tasks.InsertHelper( -1, value as Task, TasksCollection.Notification.All, false );

				return idx;
			}

			public override int Count
			{
				get
				{
					return this.FlatList.Count;
				}
			}

			/// <summary>
			/// The flat index is resolved before the cache is cleared, because clearing first would
			/// force a rebuild of the list that is being changed.
			/// </summary>
			public override void RemoveAt( int index )
			{
				Task target = this.FlatList[ index ];

				this.flatList = null;

				RemoveFromTree( this.tasks, target );
			}

			/// <summary>
			/// Searches depth-first through summary tasks only, and stops at the first removal. It
			/// returns false if the target is nowhere in the tree.
			/// </summary>
			private static bool RemoveFromTree( TasksCollection tasks, Task target )
			{
				for ( int i = 0; i < tasks.Count; i++ )
				{
					Task task = tasks[ i ];

					if ( task == target )
					{
						tasks.RemoveHelper( i, TasksCollection.Notification.All, false, false );
						return true;
					}

					if ( task.IsSummary && RemoveFromTree( task.Tasks, target ) )
						return true;
				}

				return false;
			}

			public override object this[ int index ]
			{
				get
				{
					return this.FlatList[ index ];
				}
			}

			public override System.Collections.IEnumerator GetEnumerator()
			{
				IEnumerable enumerableList = this.FlatList;
				return enumerableList.GetEnumerator();
			}

			internal override void Add_FullSynchronization( object value )
			{
				if ( this.pendingSyncList == null )
				{
					this.pendingSyncList = new Dictionary<Guid,Task>( );
				}

				Task task = value as Task;
				// Keyed by Id, so two rows with the same Id make Dictionary.Add throw an
				// ArgumentException.
				this.pendingSyncList.Add( task.Id, task );
			}

			internal Dictionary<Guid,Task> PendingSyncList
			{
				get
				{
					return this.pendingSyncList;
				}
			}
		}

	}
	#region TasksDataBindingStreamingContext class

	/// <summary>
	/// Streaming settings for task saving: the DateTimeKind to stamp on dates, and whether the
	/// target is the data source.
	/// </summary>
	internal class TasksDataBindingStreamingContext
	{
		internal DateTimeKind DateSerializationMode;
		internal bool SerializingToDataSource;

		internal TasksDataBindingStreamingContext( DateTimeKind dateSerializationMode, bool serializingToDataSource )
		{
			this.DateSerializationMode = dateSerializationMode;
			this.SerializingToDataSource =  serializingToDataSource;
		}
	}
	#endregion //TasksDataBindingStreamingContext class

	/// <summary>
	/// Event data that carries the task it refers to.
	/// </summary>
	public class TaskDataInitializedEventArgs : System.EventArgs
	{
		private Task task;

		internal TaskDataInitializedEventArgs( Task task )
		{
			this.task						= task;
		}

		public Task Task
		{
			get { return this.task; }
		}
	}

	/// <summary>
	/// Data-error details that add the affected task and the binding slot to the base error
	/// information. BoundPropertyGet reads ShowMessageBox back after the event to decide whether to
	/// show the dialog.
	/// </summary>
	public class TaskDataErrorEventArgs : DataErrorEventArgsBase
	{
		private Task task = null;
		private TasksDataBindingPropertyIds propertyId = TasksDataBindingPropertyIds.None;

		internal TaskDataErrorEventArgs(
			Task task,
			TasksDataBindingPropertyIds propertyId,
			Boolean showMessageBox,
			String memberName,
			Object boundValue,
			String message )
			: base( showMessageBox, memberName, boundValue, message )
		{
			this.task = task;
			this.propertyId = propertyId;
		}

		public Task Task
		{
			get { return this.task; }
		}

		public TasksDataBindingPropertyIds PropertyId
		{
			get { return this.propertyId; }
		}
	}
}
