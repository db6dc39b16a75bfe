/*
 * Stores persons in S006_Persons and loads them back together with their certifications, language
 * skills, photo and whether Crew.GetCrew finds entries for them. Insert and Update wrap the person
 * row, the certification and language-skill updates and the optional photo write in a savepoint,
 * so an exception in any of these steps rolls them back together and the method returns -1.
 * Delete, the queries and UpdateFoto work on the person row alone. Every person read, singly or in
 * a list, passes through the private reader overload of GetPerson, which makes further lookups for
 * each person.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Text;
using OBLEVIO.Tools;


namespace OBLEVIO.DBConnector
{
    using DBConnector = DBAccess.SQLite;

    /// <summary>
    /// Datenbankabfragen zu den Besatzungsmitgliedern
    /// </summary>
    public class DBCPersons : DatabaseConnectorBase
    {
        public DBCPersons(string fn_Database) : base(fn_Database)
        {
        }

        /// <summary>
        /// Connection für Upgrade
        /// </summary>
        /// <param name="query"></param>
        public DBCPersons(DBConnector.DatabaseQuery query)
            : base(null)
        {
            _query = query;
        }

        #region Insert

        /// <summary>
        /// The person is passed by ref so the caller's variable receives the new ID.
        /// </summary>
        public int Insert(ref def.DC_Person obj, bool bUpdateFoto, bool commit)
        {
            DBConnector.DatabaseQuery q = Query;

            StringBuilder sSQLCommand = new StringBuilder();
            try
            {
                // A failure undoes the writes from this savepoint on, and keeps what the caller
                // left pending before.
                q.ExecuteUsingTransaction("SAVEPOINT PersonInsert");
                string s_birthday = "";
                // A birthday in the year 1900 or earlier, such as a default DateTime, is stored as
                // an empty string rather than a date.
                if (obj.Birthday.Year > 1900)
                {
                    s_birthday = getUTCTimeString(obj.Birthday);
                }
                sSQLCommand.AppendLine("INSERT INTO S006_Persons");
                sSQLCommand.AppendLine("(LastName, FirstName, Email, Nationality, Passport_Nr, [Address], ZipCode, City, PlaceOfBirth, Birthday, Active, CreateDZ)");
                // Text values go through tools.SQLStr and are placed directly in the statement;
                // Active is written as its integer value and CreateDZ as the current UTC time.
                sSQLCommand.AppendLine(string.Format("select {0}, {1}, {2}, {3}, {4}, {5}, {6}, {7}, {8}, {9}, {10}, '{11}'",
                    tools.SQLStr(obj.LastName),
                    tools.SQLStr(obj.FirstName),
                    tools.SQLStr(obj.Email),
                    tools.SQLStr(obj.Nationality),
                    tools.SQLStr(obj.Passport_Nr),
                    tools.SQLStr(obj.Address),
                    tools.SQLStr(obj.ZipCode),
                    tools.SQLStr(obj.City),
                    tools.SQLStr(obj.PlaceOfBirth),
                    tools.SQLStr(s_birthday),
                    (int)obj.Active,
                    getUTCTimeString(DateTime.UtcNow)));

                obj.ID = q.ExecuteIdentityUsingTransaction(sSQLCommand.ToString());
                // Certifications, language skills and the photo are written only once the person
                // row has an ID above 0; the photo call passes commit false so it stays inside the
                // savepoint.
                if (obj.ID > 0)
                {
                    /*Zertifizierungen und Sprachkenntnisse*/
                    PersonalCertifications.updateCertifications(obj.ID, obj.certifications);
                    PersonalLanguageSkills.updateLanguageSkills(obj.ID, obj.languageSkills);

                    if (bUpdateFoto)
                    {
                        UpdateFoto(obj.ID, obj.Foto, false);
                    }
                }
                // Releasing keeps the savepoint's writes in the surrounding transaction; they are
                // committed here only when commit is true, otherwise by the caller.
                q.ExecuteUsingTransaction("RELEASE PersonInsert");
                if (commit)
                {
                    q.Commit();
                }
                return obj.ID;
            }
            catch (Exception ex)
            {
                // RollbackTo discards everything after SAVEPOINT PersonInsert, including
                // certification and skill writes; obj.ID is not reset here.
                q.RollbackTo("PersonInsert");
                Console.WriteLine("Insert");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sSQLCommand.ToString());
            }
            return -1;
        }

        public int Update(def.DC_Person obj, bool bUpdateFoto, bool commit)
        {
            DBConnector.DatabaseQuery q = Query;

            StringBuilder sSQLCommand = new StringBuilder();
            try
            {
                // Same savepoint pattern as Insert, named PersonUpdate, so an exception while
                // writing certifications, skills or the photo also reverts the row update.
                q.ExecuteUsingTransaction("SAVEPOINT PersonUpdate");
                string s_birthday = "";
                if (obj.Birthday.Year > 1900)
                {
                    s_birthday = getUTCTimeString(obj.Birthday);
                }
                sSQLCommand.AppendLine("UPDATE S006_Persons SET");
                sSQLCommand.AppendLine(string.Format("LastName={0}, FirstName={1}, Email={2}, Nationality={3}, Passport_Nr={4}, [Address]={5}, ZipCode={6}, City={7}, PlaceOfBirth={8}, Birthday={9}, Active={10}, EditDZ='{11}'",
                    tools.SQLStr(obj.LastName),
                    tools.SQLStr(obj.FirstName),
                    tools.SQLStr(obj.Email),
                    tools.SQLStr(obj.Nationality),
                    tools.SQLStr(obj.Passport_Nr),
                    tools.SQLStr(obj.Address),
                    tools.SQLStr(obj.ZipCode),
                    tools.SQLStr(obj.City),
                    tools.SQLStr(obj.PlaceOfBirth),
                    tools.SQLStr(s_birthday),
                    (int)obj.Active,
                    getUTCTimeString(DateTime.UtcNow)));
                sSQLCommand.AppendLine(string.Format("WHERE ID={0}", obj.ID));

                int iResult = q.ExecuteUsingTransaction(sSQLCommand.ToString());
                // The dependent data is rewritten whenever obj.ID is positive, even if the UPDATE
                // matched no row.
                if (obj.ID > 0)
                {
                    /*Zertifizierungen und Sprachkenntnisse*/
                    PersonalCertifications.updateCertifications(obj.ID, obj.certifications);
                    PersonalLanguageSkills.updateLanguageSkills(obj.ID, obj.languageSkills);

                    if (bUpdateFoto)
                    {
                        UpdateFoto(obj.ID, obj.Foto, false);
                    }
                }
                q.ExecuteUsingTransaction("RELEASE PersonUpdate");
                if (commit)
                {
                    q.Commit();
                }
                // Returns the UPDATE call's result, not the person ID.
                return iResult;
            }
            catch (Exception ex)
            {
                q.RollbackTo("PersonUpdate");
                Console.WriteLine("Update");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sSQLCommand.ToString());
            }
            return -1;
        }

        /// <summary>
        /// Removes only the S006_Persons row and always commits; certifications, language skills
        /// and crew entries are not touched here.
        /// </summary>
        public int Delete(int id)
        {
            DBConnector.DatabaseQuery q = Query;

            StringBuilder sSQLCommand = new StringBuilder();
            try
            {
                sSQLCommand.AppendLine("DELETE FROM S006_Persons");
                sSQLCommand.AppendLine(string.Format("WHERE ID={0}", id));

                int iResult = q.ExecuteUsingTransaction(sSQLCommand.ToString());
                q.Commit();
                return iResult;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Delete");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sSQLCommand.ToString());
            }
            return -1;
        }

        #endregion Insert

        #region Abfragen

        public def.DC_Person GetPerson(int id)
        {
            // A default-constructed person is returned when no row has this ID or the query fails.
            def.DC_Person retData = new def.DC_Person();

            DBConnector.DatabaseQuery q = Query;

            StringBuilder sSQLCommand = new StringBuilder();
            try
            {
                sSQLCommand.AppendLine("SELECT * FROM S006_Persons");
                sSQLCommand.AppendLine(string.Format("WHERE ID={0}", id));

                DBConnector.OBLEVIODatabaseReader r = q.getReader(sSQLCommand.ToString());
                if (r.getNext())
                {
                    retData = GetPerson(r);
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetPerson");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sSQLCommand.ToString());
            }
            return retData;
        }

        public List<def.DC_Person> GetListePersons(def.eActive Active)
        {
            List<def.DC_Person> Daten = new List<def.DC_Person>();

            DBConnector.DatabaseQuery q = Query;

            StringBuilder sSQLCommand = new StringBuilder();
            try
            {
                sSQLCommand.AppendLine("SELECT * FROM S006_Persons");
                sSQLCommand.AppendLine(string.Format("WHERE Active={0}", (int)Active));
                sSQLCommand.AppendLine("ORDER BY Lastname, Firstname");

                DBConnector.OBLEVIODatabaseReader r = q.getReader(sSQLCommand.ToString());
                while (r.getNext())
                {
                    Daten.Add(GetPerson(r));
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("GetListePersons");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sSQLCommand.ToString());
            }
            return Daten;
        }

        #endregion Abfragen

        #region Update

        public int UpdateFoto(int PersonID, MemoryStream Foto, bool commit)
        {
            DBConnector.DatabaseQuery q = Query;

            StringBuilder sSQLCommand = new StringBuilder();
            try
            {
                List<DBConnector.DatabaseQuery.TParamDetails> p = new List<DBConnector.DatabaseQuery.TParamDetails>();
                sSQLCommand.AppendLine("UPDATE S006_Persons SET Picture=@Picture");
                sSQLCommand.AppendLine(string.Format("WHERE ID={0}", PersonID));
                // MemoryStream.ToArray copies the whole stream regardless of its Position, and the
                // bytes are bound as @Picture; a null Foto throws, and the method returns -1.
                p.Add(getParam("@Picture", Foto.ToArray()));

                int iResult = q.ExecuteUsingTransaction(sSQLCommand.ToString(), p);
                if (commit)
                {
                    q.Commit();
                }
                return iResult;
            }
            catch (Exception ex)
            {
                Console.WriteLine("UpdateFoto");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sSQLCommand.ToString());
            }
            return -1;
        }

        #endregion Update

        /// <summary>
        /// Gesamtdatensatz
        /// </summary>
        /// <param name="q"></param>
        /// <returns></returns>
        private def.DC_Person GetPerson(DBConnector.OBLEVIODatabaseReader q)
        {
            // Unused is true exactly when Crew.GetCrew returns an empty list for this ID; together
            // with the certification and language-skill calls, loading a list of N persons makes
            // 3×N extra lookups.
            def.DC_Person retData = new def.DC_Person();

            retData.ID = q.Field("ID").AsInteger;
            retData.LastName = q.Field("LastName").AsString;
            retData.FirstName = q.Field("FirstName").AsString;
            retData.Email = q.Field("Email").AsString;
            retData.Nationality = q.Field("Nationality").AsString;
            retData.Passport_Nr = q.Field("Passport_Nr").AsString;
            retData.Address = q.Field("Address").AsString;
            retData.ZipCode = q.Field("ZipCode").AsString;
            retData.City = q.Field("City").AsString;
            retData.PlaceOfBirth = q.Field("PlaceOfBirth").AsString;
            retData.Birthday = q.Field("Birthday").AsDateTime;
            // The Picture bytes are wrapped in a new MemoryStream positioned at its start.
            retData.Foto = new MemoryStream(q.Field("Picture").AsByteArray);

            int iCount = Crew.GetCrew(retData.ID).Count;
            retData.Unused = (iCount == 0);

            retData.Active = GetActive(q.Field("Active").AsInteger);
            retData.CreateDZ = q.Field("CreateDZ").AsDateTime;
            retData.EditDZ = q.Field("EditDZ").AsDateTime;

            /*Zertifizierungen und Sprachkenntnisse*/
            retData.certifications = PersonalCertifications.GetListeCertifications(retData.ID);
            retData.languageSkills = PersonalLanguageSkills.GetListeLanguageSkills(retData.ID);
            return retData;
        }

    }
}
