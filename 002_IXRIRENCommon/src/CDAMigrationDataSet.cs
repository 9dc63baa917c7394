/*
 * Keeps child foreign keys matching parent IDs: the constructor hooks ColumnChanging on Migrations
 * and Companies, and when a row's ID is about to change, its handler copies the proposed ID into
 * that row's child rows.
 */
using System;
using System.Data;

namespace IXRIREN.Common
{
    public class CDAMigrationDataSet : MigrationDataSet
    {
        public CDAMigrationDataSet()
        {
            Migrations.ColumnChanging += Migrations_ColumnChanging;
            Companies.ColumnChanging += Companies_ColumnChanging;
        }

        /// <summary>
        /// Handling the change before it is stored means the parent still holds its old ID, so the
        /// Get...Rows lookups still find its children.
        /// </summary>
        private void Migrations_ColumnChanging(object sender, DataColumnChangeEventArgs e)
        {
            if (e.Column.ColumnName == Migrations.IDColumn.ColumnName)
            {
                foreach (CompaniesRow child in ((MigrationsRow)e.Row).GetCompaniesRows())
                {
                    child.MigrationID = (Guid)e.ProposedValue;
                }
                foreach (DatabasesCDARow child in ((MigrationsRow)e.Row).GetDatabasesCDARows())
                {
                    child.MigrationID = (Guid)e.ProposedValue;
                }
                foreach (ImagesRow child in ((MigrationsRow)e.Row).GetImagesRows())
                {
                    child.MigrationID = (Guid)e.ProposedValue;
                }
            }
        }

        /// <summary>
        /// Same step one level down, for a company's fiscal years.
        /// </summary>
        private void Companies_ColumnChanging(object sender, DataColumnChangeEventArgs e)
        {
            if (e.Column.ColumnName == Companies.IDColumn.ColumnName)
            {
                foreach (FiscalYearsRow child in ((CompaniesRow)e.Row).GetFiscalYearsRows())
                {
                    child.CompanyID = (Guid)e.ProposedValue;
                }
            }
        }
    }
}
