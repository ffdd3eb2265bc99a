/*
 * Sets up data adapters for the passenger rows of a reservation and saves those rows on request.
 * Init must run first. It wires select, insert, update and delete to the istReservationPassengerSP
 * stored procedures over the model's connection, and gives the filter adapter a text query.
 * DoCommand then sends the "saverespass" command to a save inside a transaction before passing
 * every command on to the base model.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections;

namespace ReservationInterface {
	/// <summary>
	/// Summary description for ResPassModel.
	/// </summary>
	public class ResPassModel : CaltaVik.AbstractModel {
		/// <summary>
		/// The connection is handed to the base model, and every command built in Init reads it
		/// back through this.Connection.
		/// </summary>
		public ResPassModel(SqlConnection conn) : base(conn) {
		}
		
		public override void Init() {
			// The base setup runs first, and every step below then assigns commands onto the
			// DataAdapter and FilterDataAdapter it exposes.
			base.Init();
			
			this.DataAdapter.SelectCommand = new SqlCommand();
			this.DataAdapter.SelectCommand.CommandText = "[istReservationPassengerSP_Select]";
			this.DataAdapter.SelectCommand.CommandType = CommandType.StoredProcedure;
			this.DataAdapter.SelectCommand.Connection = this.Connection;
			// This return-value parameter holds the procedure's integer return code after the
			// command runs, and the same parameter opens each of the four adapter commands.
			this.DataAdapter.SelectCommand.Parameters.Add(new SqlParameter("@RETURN_VALUE", SqlDbType.Int, 4, ParameterDirection.ReturnValue, false, 0, 0, "", DataRowVersion.Current, null));
			// This parameter has no source column, so its value must be set on the command before
			// rows are filled; it is the only input the select procedure receives.
			this.DataAdapter.SelectCommand.Parameters.Add(new SqlParameter("@respass_res_TechId", SqlDbType.Int, 4));

			this.DataAdapter.InsertCommand = new SqlCommand();
			this.DataAdapter.InsertCommand.CommandText = "[istReservationPassengerSP_Insert]";
			this.DataAdapter.InsertCommand.CommandType = CommandType.StoredProcedure;
			this.DataAdapter.InsertCommand.Connection = this.Connection;
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@RETURN_VALUE", SqlDbType.Int, 4, ParameterDirection.ReturnValue, false, 0, 0, "", DataRowVersion.Current, null));
			// Each insert parameter is bound by name to a column of the row being saved, so the
			// adapter copies that column's current value in; no respass_UniId is sent on insert.
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@respass_pass_TechId", SqlDbType.Int, 4, "respass_pass_TechId"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@respass_res_TechId", SqlDbType.Int, 4, "respass_res_TechId"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@respass_Name", SqlDbType.NVarChar, 100, "respass_Name"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@respass_DateOfBirth", SqlDbType.DateTime, 8, "respass_DateOfBirth"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@respass_Child", SqlDbType.Bit, 1, "respass_Child"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@respass_Main", SqlDbType.Bit, 1, "respass_Main"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@respass_SysActive", SqlDbType.Bit, 1, "respass_SysActive"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@respass_mister_UniId", SqlDbType.Int, 4, "respass_mister_UniId"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@respass_accom_UniId", SqlDbType.Int, 4, "respass_accom_UniId"));
			this.DataAdapter.InsertCommand.Parameters.Add(new SqlParameter("@respass_insdet_UniId", SqlDbType.Int, 4, "respass_insdet_UniId"));

			this.DataAdapter.UpdateCommand = new SqlCommand();
			this.DataAdapter.UpdateCommand.CommandText = "[istReservationPassengerSP_Update]";
			this.DataAdapter.UpdateCommand.CommandType = CommandType.StoredProcedure;
			this.DataAdapter.UpdateCommand.Connection = this.Connection;
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@RETURN_VALUE", SqlDbType.Int, 4, ParameterDirection.ReturnValue, false, 0, 0, "", DataRowVersion.Current, null));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@respass_pass_TechId", SqlDbType.Int, 4, "respass_pass_TechId"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@respass_res_TechId", SqlDbType.Int, 4, "respass_res_TechId"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@respass_Name", SqlDbType.NVarChar, 100, "respass_Name"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@respass_DateOfBirth", SqlDbType.DateTime, 8, "respass_DateOfBirth"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@respass_Child", SqlDbType.Bit, 1, "respass_Child"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@respass_Main", SqlDbType.Bit, 1, "respass_Main"));
			// The original version of respass_UniId goes here, so the procedure gets the key the
			// row was loaded with even if it was changed in memory; the current value follows as
			// @respass_UniId.
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@Original_respass_UniId", SqlDbType.Int, 4, ParameterDirection.Input, false, 0, 0, "respass_UniId", DataRowVersion.Original, null));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@respass_UniId", SqlDbType.Int, 4, "respass_UniId"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@respass_SysActive", SqlDbType.Bit, 1, "respass_SysActive"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@respass_mister_UniId", SqlDbType.Int, 4, "respass_mister_UniId"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@respass_accom_UniId", SqlDbType.Int, 4, "respass_accom_UniId"));
			this.DataAdapter.UpdateCommand.Parameters.Add(new SqlParameter("@respass_insdet_UniId", SqlDbType.Int, 4, "respass_insdet_UniId"));

			this.DataAdapter.DeleteCommand = new SqlCommand();
			this.DataAdapter.DeleteCommand.CommandText = "[istReservationPassengerSP_Delete]";
			this.DataAdapter.DeleteCommand.CommandType = CommandType.StoredProcedure;
			this.DataAdapter.DeleteCommand.Connection = this.Connection;
			this.DataAdapter.DeleteCommand.Parameters.Add(new SqlParameter("@RETURN_VALUE", SqlDbType.Int, 4, ParameterDirection.ReturnValue, false, 0, 0, "", DataRowVersion.Current, null));
			// Deleting needs only the row's original respass_UniId, since a deleted row has no
			// current version to read.
			this.DataAdapter.DeleteCommand.Parameters.Add(new SqlParameter("@Original_respass_UniId", SqlDbType.Int, 4, ParameterDirection.Input, false, 0, 0, "respass_UniId", DataRowVersion.Original, null));
			
			this.FilterDataAdapter.SelectCommand = new SqlCommand();
			// No parameters are added for the @columns, @filters and @sort tokens in this text.
			this.FilterDataAdapter.SelectCommand.CommandText = "select @columns from istReservationPassenger where @filters order by @sort";
			this.FilterDataAdapter.SelectCommand.CommandType = CommandType.Text;
			this.FilterDataAdapter.SelectCommand.Connection = this.Connection;
		}
		
		#region Commands
		
		private void SaveResPass() {
			// Save is placed between BeginTransaction and Commit on this model, so Commit is
			// reached only when Save returns without throwing.
			this.BeginTransaction();

			this.Save();
			this.Commit();
		}

		#region DoCommand
		/// <summary>
		/// A modell DoCommand ja
		/// </summary>
		/// <param name="Sender">Ki szolott?</param>
		/// <param name="Args">Parameterek:
		/// command - vegrehajtando kod
		/// </param>
		/// <returns>Vegrehajtas eredmenye</returns>
		public override object DoCommand(object Sender, Hashtable Args)
		{
			// A null Args throws, and the cast throws if the command value is not a string; for
			// Args holding command = "saverespass", the save runs and the call then still falls
			// through to the base.
			if (Args.Contains("command") && (string)Args["command"] == "saverespass")
				this.SaveResPass();

			// The base is called for every command, including after a save, so other commands
			// reach it unchanged.
			return base.DoCommand(Sender, Args);
		}
		#endregion

		#endregion
	}
}
