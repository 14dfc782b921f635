using System;
using System.Data;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using MelraRex;
using TeldeVik;
using Xunit;

// The core keeps one current project, which each new project replaces: tests run one at a time.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace teldeVik.Tests
{
	public class ModelsRepositoryTests
	{
		// Presses Select in the models dialog once it is shown.
		static void SelectFirstModelWhenShown()
		{
			Timer t = new Timer();
			t.Interval = 500;
			t.Tick += delegate
			{
				frmViewModels f = Application.OpenForms.OfType<frmViewModels>().FirstOrDefault();
				if (f == null)
					return;
				t.Stop();
				((Button)f.Controls.Find("btnSelect", true)[0]).PerformClick();
			};
			t.Start();
		}

		[Fact]
		public void View_ListsTheLibraryModels_AndReturnsTheChosenOne()
		{
			// The library is read under the application's folder: point it at the copy beside the tests.
			string models = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "models");
			Assert.True(File.Exists(Path.Combine(models, "modelsLibray.xml")));
			ModelsRepository repository = new ModelsRepository();
			repository.ModelsRelPath = "/" + new Uri(Application.StartupPath + "/").MakeRelativeUri(new Uri(models + "/")).ToString();

			// A model whose file is deleted between the two views is neither listed nor indexed again.
			string gone = Path.Combine(models, "Gone.qap");
			File.Copy(Path.Combine(models, "Contacts.qap"), gone, true);

			// Twice: the second View clears the models the first one loaded.
			for (int i = 0; i < 2; i++)
			{
				SelectFirstModelWhenShown();
				repository.View();
				File.Delete(gone);
				Assert.EndsWith("Contacts.qap", repository.modelFullName.Replace('\\', '/'));
			}

			DataTable dt = repository.CreateDataTable(repository.DW_GetText("All"));
			Assert.Equal(1, dt.Rows.Count);
			Assert.Equal("Contacts.qap", dt.Rows[0]["Name"]);
			Assert.Equal("Contacts and companies", dt.Rows[0]["Title"]);
			Assert.NotNull(dt.Rows[0]["Image"] as byte[]);
			Assert.Equal(1, repository.CreateDataTable(repository.DW_GetText("HomeAndPersonal")).Rows.Count);
			Assert.Equal(0, repository.CreateDataTable(repository.DW_GetText("Professional")).Rows.Count);
			Assert.DoesNotContain("Gone.qap", File.ReadAllText(Path.Combine(models, "modelsLibray.xml")));
		}
	}

	public class CardsViewTests
	{
		[Fact]
		public void BindData_MakesOneCardPerRow_InRowOrder()
		{
			DataTable dt = new DataTable();
			dt.Columns.Add("Image", typeof(byte[]));
			dt.Columns.Add("Title");
			dt.Rows.Add(null, "Black");
			dt.Rows.Add(null, "Blue1");
			dt.Rows.Add(null, "Caramel");

			using (ucCardsViewBase view = new ucCardsViewBase())
			{
				view.ImageFieldName = "Image";
				view.TitleFieldName = "Title";
				view.DescriptionFieldName = "NoSuchColumn";
				view.BindData(dt);

				ucCard[] cards = view.Controls.OfType<ucCard>().OrderBy(c => c.Index).ToArray();
				Assert.Equal(new[] { "Black", "Blue1", "Caramel" }, cards.Select(c => c.Title));
				Assert.Equal(new[] { 0, 1, 2 }, cards.Select(c => c.Index));
				Assert.Equal("", cards[0].Description);

				view.SetSelectedCard(2);
				Assert.Equal(2, view._lastSelectedCard.Index);
				view.SetSelectedCard(0);
				Assert.False(cards[2].Selected);
				Assert.True(cards[0].Selected);

				// Binding again replaces the cards and the selection.
				dt.Rows.RemoveAt(0);
				view.BindData(dt);
				Assert.Equal(2, view.Controls.OfType<ucCard>().Count());
				Assert.Null(view._lastSelectedCard);
			}
		}
	}

	public class CardViewDesignerTests
	{
		[Theory]
		[InlineData("Subject,Author,Body", true, true, true)]
		[InlineData("First,Second", true, true, false)]
		[InlineData("Label", true, false, false)]
		public void Defaults_OnATableWithoutImageField_TickOnlyTheFilledParts(string fields, bool title, bool subTitle, bool description)
		{
			clsProject prj = new clsProject();
			clsTable tbl = prj.NewTable();
			tbl.TableName = "Notes";
			tbl.ListType = "CardsGallery";
			string[] names = fields.Split(',');
			foreach (string name in names)
			{
				BoundField bf = new BoundField();
				bf.DataField = name;
				tbl.Fields.Add(bf);
			}

			using (ucCardViewDesigner designer = new ucCardViewDesigner())
			{
				designer.init(tbl);
				// The image slot stays empty and unticked; title, subtitle and description take the
				// other fields in order, and only a filled part starts ticked.
				Assert.False(tbl.ViewImage);
				Assert.Equal(new[] { title, subTitle, description }, new[] { tbl.ViewTitle, tbl.ViewSubTitle, tbl.ViewDescription });
				Assert.Equal(new[] { "" }.Concat(names).Concat(Enumerable.Repeat("", 3 - names.Length)), tbl.ListFields.Cast<clsField>().Select(f => f.FieldName));
				tbl.CheckObjects();
				Assert.Equal(0, prj.dtErrors.Rows.Count);
			}
		}
	}
}
