/*
 * Holds a migration plan as a typed DataSet of six tables (migrations, companies, payrolls, fiscal
 * years, databases, images) tied by five relations without constraints. ConvertToMigration passes
 * the service's JSON to the recursive Load, which fills one row per object and descends into
 * arrays named after tables. UpdateState later applies queue messages to single rows found by
 * table name and ID. TableBase builds each table's columns from "Name:Type" strings and makes
 * NewRow produce the typed row class. RowBase maps the ID and State columns that every table has,
 * and the row classes reach their children through the relation names set in the constructor.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Linq;
using Newtonsoft.Json.Linq;

namespace IXRIREN.Common
{
    /// <summary>
    /// A migration and its plan: companies with their fiscal years and payrolls, the databases and
    /// the images. The relations carry no constraints, so a child may point at an ID before its
    /// parent takes it (CDAMigrationDataSet relies on that).
    /// </summary>
    public class MigrationDataSet : DataSet
    {
        public MigrationDataSet()
        {
            // The tables must be added before the relations, because the relations reach their
            // columns through the Migrations and Companies properties, which look the tables up by
            // name. The relation names are the keys the row classes pass to GetChildRows, so
            // renaming one here breaks those getters.
            DataSetName = "MigrationDataSet";
            Tables.Add(new MigrationsDataTable());
            Tables.Add(new CompaniesDataTable());
            Tables.Add(new PayrollsDataTable());
            Tables.Add(new FiscalYearsDataTable());
            Tables.Add(new DatabasesCDADataTable());
            Tables.Add(new ImagesDataTable());
            Relations.Add("Migrations_Companies", Migrations.IDColumn, Companies.Columns["MigrationID"], false);
            Relations.Add("Migrations_DatabasesCDA", Migrations.IDColumn, DatabasesCDA.Columns["MigrationID"], false);
            Relations.Add("Migrations_Images", Migrations.IDColumn, Images.Columns["MigrationID"], false);
            Relations.Add("Companies_FiscalYears", Companies.IDColumn, FiscalYears.Columns["CompanyID"], false);
            Relations.Add("Companies_Payrolls", Companies.IDColumn, Payrolls.Columns["CompanyID"], false);
        }

        /// <summary>
        /// Each property looks its table up by name on every call and casts it. Replacing a table
        /// with one of another type makes the cast throw.
        /// </summary>
        public MigrationsDataTable Migrations => (MigrationsDataTable)Tables["Migrations"];
        public CompaniesDataTable Companies => (CompaniesDataTable)Tables["Companies"];
        public PayrollsDataTable Payrolls => (PayrollsDataTable)Tables["Payrolls"];
        public FiscalYearsDataTable FiscalYears => (FiscalYearsDataTable)Tables["FiscalYears"];
        public DatabasesCDADataTable DatabasesCDA => (DatabasesCDADataTable)Tables["DatabasesCDA"];
        public ImagesDataTable Images => (ImagesDataTable)Tables["Images"];

        /// <summary>
        /// Loads the service's JSON migrations, each object with its columns as properties (names
        /// matched without case) and its child rows as arrays named after their tables, and returns
        /// the migrations' rows.
        /// </summary>
        public MigrationsRow[] ConvertToMigration(JArray migrations)
        {
            // Elements of the array that are not objects are skipped. Rows are appended to
            // whatever the tables already hold, and no primary key is set, so loading the same
            // migration twice leaves duplicate rows.
            return migrations.OfType<JObject>().Select(x => (MigrationsRow)Load(x, Migrations)).ToArray();
        }

        /// <summary>
        /// Fills one row of the given table from a JSON object, adds it, then loads each array
        /// property into the table of the same name. A child's foreign key is never set from its
        /// parent here, so each child object must carry its own MigrationID or CompanyID for
        /// GetChildRows to find it.
        /// </summary>
        private DataRow Load(JObject item, DataTable table)
        {
            DataRow row = table.NewRow();
            foreach (JProperty property in item.Properties().Where(x => !(x.Value is JArray)))
            {
                // Column names are matched without case, so "vatid" fills VATID; properties with
                // no matching column are ignored.
                DataColumn column = table.Columns.Cast<DataColumn>().FirstOrDefault(x => string.Equals(x.ColumnName, property.Name, StringComparison.OrdinalIgnoreCase));
                if (column == null) continue;
                object value = ((JValue)property.Value).Value;
                // A JSON null becomes DBNull, which RowBase.Get later reads back as the type's
                // default.
                if (value == null) row[column] = DBNull.Value;
                else if (column.DataType == typeof(Guid)) row[column] = new Guid(value.ToString());
                else row[column] = Convert.ChangeType(value, column.DataType, CultureInfo.InvariantCulture);
            }
            // The parent row is added before its children are loaded, so in each table parents
            // come before the rows nested under them.
            table.Rows.Add(row);
            foreach (JProperty children in item.Properties().Where(x => x.Value is JArray))
            {
                // Any table can be nested under any object. For example, a "companies" array under
                // a migration fills Companies, and a "payrolls" array under a company fills
                // Payrolls.
                DataTable childTable = Tables.Cast<DataTable>().FirstOrDefault(x => string.Equals(x.TableName, children.Name, StringComparison.OrdinalIgnoreCase));
                if (childTable == null) continue;
                foreach (JObject child in children.Value.OfType<JObject>()) Load(child, childTable);
            }
            return row;
        }

        /// <summary>
        /// Sets State on the row of the message's table with the message's ID, when there is one.
        /// </summary>
        public void UpdateState(MessageState message)
        {
            // Tables[name] gives null for an unknown table, and the ?. then leaves row null.
            // Guid.Equals(object) matches only a boxed Guid, so rows with a null ID never match.
            // When IDs repeat, the first row in table order is updated. A message with no matching
            // table or row changes nothing and raises no error.
            DataRow row = Tables[message.TableName]?.Rows.Cast<DataRow>().FirstOrDefault(x => message.ID.Equals(x["ID"]));
            if (row != null) row["State"] = message.State;
        }

        /// <summary>
        /// Base of the six tables. Each derived table passes its name, a factory for its typed row
        /// and its column specs.
        /// </summary>
        public abstract class TableBase<T> : TypedTableBase<T> where T : DataRow
        {
            private readonly Func<DataRowBuilder, T> create;

            protected TableBase(string name, Func<DataRowBuilder, T> create, params string[] columns)
            {
                TableName = name;
                this.create = create;
                foreach (string column in columns)
                {
                    // Each spec is "Name:Type"; for example "Year:System.Int32" adds an Int32
                    // column named Year. The type name is resolved with Type.GetType, so core
                    // types need only their full name. Column order follows the spec order.
                    string[] parts = column.Split(':');
                    Columns.Add(parts[0], Type.GetType(parts[1]));
                }
            }

            public T this[int index] => (T)Rows[index];
            public DataColumn IDColumn => Columns["ID"];
            protected override Type GetRowType() => typeof(T);
            /// <summary>
            /// NewRow goes through this factory, so every row is of the typed class, which the
            /// casts in Load, the row getters and the indexer rely on.
            /// </summary>
            protected override DataRow NewRowFromBuilder(DataRowBuilder builder) => create(builder);
            /// <summary>
            /// Clone and Copy create the new table through this method, so copies keep the derived
            /// type. It needs the public parameterless constructor that each derived table has.
            /// </summary>
            protected override DataTable CreateInstance() => (DataTable)Activator.CreateInstance(GetType());
        }

        public abstract class RowBase : DataRow
        {
            protected RowBase(DataRowBuilder builder) : base(builder) { }
            /// <summary>
            /// A null cell reads as default(T): Guid.Empty for an ID, 0 for Priority or State, null
            /// for strings. The unboxing cast needs the column's exact type, so T must match the
            /// column spec.
            /// </summary>
            protected T Get<T>(string column) => IsNull(column) ? default(T) : (T)this[column];
            /// <summary>
            /// Null is stored as DBNull, since a DataRow cell cannot hold null.
            /// </summary>
            protected void Set(string column, object value) => this[column] = value ?? DBNull.Value;
            /// <summary>
            /// Every table declares ID and State, which is why these live on the base and why
            /// UpdateState can address any table.
            /// </summary>
            public Guid ID { get => Get<Guid>("ID"); set => Set("ID", value); }
            public int State { get => Get<int>("State"); set => Set("State", value); }
        }

        public class MigrationsDataTable : TableBase<MigrationsRow>
        {
            public MigrationsDataTable() : base("Migrations", b => new MigrationsRow(b), "ID:System.Guid", "CDAUser:System.String", "SQLServer:System.String",
                "FiscalYearFrom:System.Int32", "State:System.Int32", "Price:System.Double", "Name:System.String", "Email:System.String", "Phone:System.String") { }
            public MigrationsRow NewMigrationsRow() => (MigrationsRow)NewRow();
            public void AddMigrationsRow(MigrationsRow row) => Rows.Add(row);
        }

        public class CompaniesDataTable : TableBase<CompaniesRow>
        {
            /// <summary>
            /// The enum keeps the same number as CompanyState.Imported, so the two names compare
            /// equal as State values.
            /// </summary>
            public enum ESTADO { EMPRESA_IMPORTADA = CompanyState.Imported }
            public CompaniesDataTable() : base("Companies", b => new CompaniesRow(b), "ID:System.Guid", "MigrationID:System.Guid", "Code:System.String",
                "Name:System.String", "VATID:System.String", "State:System.Int32", "Owner:System.Boolean") { }
            public CompaniesRow NewCompaniesRow() => (CompaniesRow)NewRow();
            public void AddCompaniesRow(CompaniesRow row) => Rows.Add(row);
        }

        public class PayrollsDataTable : TableBase<PayrollsRow>
        {
            /// <summary>
            /// Each name mirrors a PayrollState value, so either enum can be compared with State.
            /// </summary>
            public enum ESTADO { EXPORTADO_XML = PayrollState.ExportedXml, GENERADO_PDF = PayrollState.PdfGenerated, EXPORTADAS = PayrollState.Exported }
            public PayrollsDataTable() : base("Payrolls", b => new PayrollsRow(b), "ID:System.Guid", "CompanyID:System.Guid", "State:System.Int32") { }
            public PayrollsRow NewPayrollsRow() => (PayrollsRow)NewRow();
            public void AddPayrollsRow(PayrollsRow row) => Rows.Add(row);
        }

        public class FiscalYearsDataTable : TableBase<FiscalYearsRow>
        {
            public enum ESTADO { EXPORTADO_EJERCICIO = FiscalYearState.Exported }
            public FiscalYearsDataTable() : base("FiscalYears", b => new FiscalYearsRow(b), "ID:System.Guid", "CompanyID:System.Guid", "Year:System.Int32",
                "State:System.Int32", "Last:System.Boolean") { }
            public FiscalYearsRow NewFiscalYearsRow() => (FiscalYearsRow)NewRow();
            public void AddFiscalYearsRow(FiscalYearsRow row) => Rows.Add(row);
        }

        public class DatabasesCDADataTable : TableBase<DatabasesCDARow>
        {
            public DatabasesCDADataTable() : base("DatabasesCDA", b => new DatabasesCDARow(b), "ID:System.Guid", "MigrationID:System.Guid", "Name:System.String",
                "State:System.Int32", "Priority:System.Int32") { }
            public DatabasesCDARow NewDatabasesCDARow() => (DatabasesCDARow)NewRow();
            public void AddDatabasesCDARow(DatabasesCDARow row) => Rows.Add(row);
        }

        public class ImagesDataTable : TableBase<ImagesRow>
        {
            public ImagesDataTable() : base("Images", b => new ImagesRow(b), "ID:System.Guid", "MigrationID:System.Guid", "Name:System.String",
                "Path:System.String", "State:System.Int32") { }
            public ImagesRow NewImagesRow() => (ImagesRow)NewRow();
            public void AddImagesRow(ImagesRow row) => Rows.Add(row);
        }

        public class MigrationsRow : RowBase
        {
            /// <summary>
            /// PreError is the Wizard state: the wizard starts a migration only from it.
            /// </summary>
            public enum GetStates { PreError = MigrationState.Wizard }
            internal MigrationsRow(DataRowBuilder builder) : base(builder) { }
            public string CDAUser { get => Get<string>("CDAUser"); set => Set("CDAUser", value); }
            public string SQLServer { get => Get<string>("SQLServer"); set => Set("SQLServer", value); }
            public int FiscalYearFrom { get => Get<int>("FiscalYearFrom"); set => Set("FiscalYearFrom", value); }
            public double Price { get => Get<double>("Price"); set => Set("Price", value); }
            public string Name { get => Get<string>("Name"); set => Set("Name", value); }
            public string Email { get => Get<string>("Email"); set => Set("Email", value); }
            public string Phone { get => Get<string>("Phone"); set => Set("Phone", value); }
            /// <summary>
            /// Child rows are matched on MigrationID equal to this row's ID. A new array is built
            /// on each call, so changing the array does not change the tables.
            /// </summary>
            public CompaniesRow[] GetCompaniesRows() => GetChildRows("Migrations_Companies").Cast<CompaniesRow>().ToArray();
            public DatabasesCDARow[] GetDatabasesCDARows() => GetChildRows("Migrations_DatabasesCDA").Cast<DatabasesCDARow>().ToArray();
            public ImagesRow[] GetImagesRows() => GetChildRows("Migrations_Images").Cast<ImagesRow>().ToArray();
        }

        public class CompaniesRow : RowBase
        {
            internal CompaniesRow(DataRowBuilder builder) : base(builder) { }
            public Guid MigrationID { get => Get<Guid>("MigrationID"); set => Set("MigrationID", value); }
            public string Code { get => Get<string>("Code"); set => Set("Code", value); }
            public string Name { get => Get<string>("Name"); set => Set("Name", value); }
            public string VATID { get => Get<string>("VATID"); set => Set("VATID", value); }
            public bool Owner { get => Get<bool>("Owner"); set => Set("Owner", value); }
            /// <summary>
            /// Fiscal years and payrolls are found by CompanyID. Rows whose CompanyID matches no
            /// company are reached only through their table.
            /// </summary>
            public FiscalYearsRow[] GetFiscalYearsRows() => GetChildRows("Companies_FiscalYears").Cast<FiscalYearsRow>().ToArray();
            public PayrollsRow[] GetPayrollsRows() => GetChildRows("Companies_Payrolls").Cast<PayrollsRow>().ToArray();
        }

        public class PayrollsRow : RowBase
        {
            internal PayrollsRow(DataRowBuilder builder) : base(builder) { }
            public Guid CompanyID { get => Get<Guid>("CompanyID"); set => Set("CompanyID", value); }
        }

        public class FiscalYearsRow : RowBase
        {
            internal FiscalYearsRow(DataRowBuilder builder) : base(builder) { }
            public Guid CompanyID { get => Get<Guid>("CompanyID"); set => Set("CompanyID", value); }
            public int Year { get => Get<int>("Year"); set => Set("Year", value); }
            public bool Last { get => Get<bool>("Last"); set => Set("Last", value); }
        }

        public class DatabasesCDARow : RowBase
        {
            internal DatabasesCDARow(DataRowBuilder builder) : base(builder) { }
            public Guid MigrationID { get => Get<Guid>("MigrationID"); set => Set("MigrationID", value); }
            public string Name { get => Get<string>("Name"); set => Set("Name", value); }
            /// <summary>
            /// Read as 0 when the cell is null.
            /// </summary>
            public int Priority { get => Get<int>("Priority"); set => Set("Priority", value); }
        }

        public class ImagesRow : RowBase
        {
            internal ImagesRow(DataRowBuilder builder) : base(builder) { }
            public Guid MigrationID { get => Get<Guid>("MigrationID"); set => Set("MigrationID", value); }
            public string Name { get => Get<string>("Name"); set => Set("Name", value); }
            /// <summary>
            /// Read as null when the cell is null, like every string property here.
            /// </summary>
            public string Path { get => Get<string>("Path"); set => Set("Path", value); }
        }
    }
}
