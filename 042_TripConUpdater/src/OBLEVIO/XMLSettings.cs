/*
 * Stores string settings in an XML file through a DataSet. Each section is a DataTable, each
 * parameter is a column, and the value sits in the table's first row. Every write reads the whole
 * file, changes one cell and writes the whole DataSet back. List values are kept as one string
 * joined with '|'.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Reflection;

namespace OBLEVIO
{
	internal class XMLSettings
	{
		private string _ConfigFile;

		private const int _Trenner = 124;

		public string ConfigFile => _ConfigFile;

		public bool FileExists
		{
			get
			{
				checked
				{
					FileInfo fileInfo = new FileInfo(ConfigFile);
					return fileInfo.Exists;
				}
			}
		}

		public XMLSettings()
		{
			_ConfigFile = Assembly.GetExecutingAssembly().GetName().CodeBase + ".Settings";
		}

		public XMLSettings(string ConfigFilename)
		{
			_ConfigFile = ConfigFilename;
		}

		/// <summary>
		/// Adds the section table or the parameter column when either is absent. When no file
		/// exists yet, the new file holds only this section. Returns true after the write;
		/// exceptions reach the caller.
		/// </summary>
		internal bool SetConfig(string Sektion, string Parameter, string Value)
		{
			DataSet dataSet = new DataSet();
			dataSet.DataSetName = "Config";
			bool result = false;
			try
			{
				checked
				{
					if (FileExists)
					{
						dataSet.ReadXml(ConfigFile);
						DataTable dataTable = dataSet.Tables[Sektion];
						if (dataTable != null)
						{
							DataColumn dataColumn = dataTable.Columns[Parameter];
							if (dataColumn == null)
							{
								dataColumn = dataTable.Columns.Add(Parameter);
							}
							DataRow dataRow = dataTable.Rows[0];
							if (dataRow != null)
							{
								dataRow[dataColumn] = Value;
							}
							else
							{
								dataRow = dataTable.NewRow();
								dataRow[Parameter] = Value;
							}
						}
						else
						{
							dataTable = new DataTable(Sektion);
							DataRow dataRow = dataTable.NewRow();
							dataTable.Columns.Add(Parameter);
							dataRow[Parameter] = Value;
							dataTable.Rows.Add(dataRow);
							dataSet.Tables.Add(dataTable);
						}
					}
					else
					{
						DataTable dataTable = new DataTable(Sektion);
						DataRow dataRow = dataTable.NewRow();
						dataTable.Columns.Add(Parameter);
						dataRow[Parameter] = Value;
						dataTable.Rows.Add(dataRow);
						dataSet.Tables.Add(dataTable);
					}
					dataSet.WriteXml(ConfigFile);
					result = true;
					return result;
				}
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		/// <summary>
		/// Joins the items with '|' and drops the leading separator, so ['a','b'] gives 'a|b' and
		/// an empty list stores ''. Items must not contain '|' if they are to read back unchanged.
		/// </summary>
		internal bool SetConfig(string Sektion, string Parameter, List<string> Value)
		{
			string text = string.Empty;
			foreach (string item in Value)
			{
				text = text + "|" + item;
			}
			return SetConfig(Sektion, Parameter, (text.Length > 0) ? text.Substring(1) : text);
		}

		/// <summary>
		/// Leaves Value unchanged when the file, the section or the column is missing, so the
		/// caller's initial value acts as the default.
		/// </summary>
		internal void GetConfig(string Sektion, string Parameter, ref string Value)
		{
			if (!FileExists)
			{
				return;
			}
			DataSet dataSet = new DataSet();
			try
			{
				dataSet.ReadXml(ConfigFile);
				DataTable dataTable = dataSet.Tables[Sektion];
				if (dataTable != null)
				{
					DataColumn dataColumn = dataTable.Columns[Parameter];
					DataRow dataRow = dataTable.Rows[0];
					if (dataRow != null && dataColumn != null)
					{
						Value = dataRow[dataColumn].ToString();
					}
				}
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		/// <summary>
		/// A missing or empty stored value leaves the list as it was. Otherwise its contents are
		/// replaced by the '|'-separated parts, with empty parts kept, so 'a||b' gives three items.
		/// </summary>
		internal void GetConfig(string Sektion, string Parameter, ref List<string> Value)
		{
			string Value2 = string.Empty;
			GetConfig(Sektion, Parameter, ref Value2);
			if (Value2 != string.Empty)
			{
				if (Value == null)
				{
					Value = new List<string>();
				}
				else
				{
					Value.Clear();
				}
				string[] array = Value2.Split('|');
				foreach (string item in array)
				{
					Value.Add(item);
				}
			}
		}
	}
}
