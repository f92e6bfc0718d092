package com.mireno.demo.validation;

import java.lang.annotation.*;

import jakarta.validation.*;
import jakarta.validation.constraints.Pattern;

@Pattern(regexp = "(?s)(?!\\u3000).*(?<!\\u3000)")
@ReportAsSingleViolation
@Constraint(validatedBy = {})
@Target({ElementType.FIELD, ElementType.METHOD})
@Retention(RetentionPolicy.RUNTIME)
public @interface CheckFullStartEndSpace {
	String message() default "先頭と最後に全角空白を入れないでください。";
	Class<?>[] groups() default {};
	Class<? extends Payload>[] payload() default {};
}
