@echo Free Tool 1.0 is running.
@pause
